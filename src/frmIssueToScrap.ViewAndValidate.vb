Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads an existing scrap document: the detail dataset comes from the service, but header
    ''' fields are copied from dgvFind.CurrentRow, so the caller must leave that row on the document
    ''' whose ID is passed.
    ''' </summary>
    Private Sub ViewIssueData(ByVal strDocID As String)
        Dim dstView As New DataSet
        Dim objIssueToScarp As New BusServices.wsIssueToScrap.wsIssueToScrap
        Try
            dstView = objIssueToScarp.flxView_DblClick(strDocID)
            ' The copy is kept whether or not DocDetails has rows, replacing anything
            ' cmdView_Click stored earlier.
            dstTaxDetails = dstView.Copy
            With dstView.Tables("DocDetails")
                If .Rows.Count > 0 Then
                    txtDocNo.Text = dgvFind.CurrentRow.Cells("USER_DOC_NO").Value
                    txtDocNo.Tag = strDocID
                    dtpDocDate.Value = dgvFind.CurrentRow.Cells("DOC_DATE").Value
                    txtRefNo.Text = dgvFind.CurrentRow.Cells("REF_NO").Value
                    ' A DBNull cell gives an empty string from ToString, so a missing reference
                    ' date unchecks the picker instead of failing the assignment.
                    If Not String.IsNullOrEmpty(Trim(dgvFind.CurrentRow.Cells("REF_DATE").Value.ToString)) Then
                        dtpRefDate.Checked = True
                        dtpRefDate.Value = dgvFind.CurrentRow.Cells("REF_DATE").Value
                    Else
                        dtpRefDate.Checked = False
                    End If
                    ' LR number, LR date, transporter and cases are restored only when TranType is
                    ' "L"; otherwise those controls keep their current contents.
                    If TranType = "L" Then
                        If Not String.IsNullOrEmpty(Trim(dgvFind.CurrentRow.Cells("LR_NO").Value.ToString)) Then
                            txtLrNo.Text = dgvFind.CurrentRow.Cells("LR_NO").Value
                        Else
                            txtLrNo.Text = ""
                        End If
                        If Not String.IsNullOrEmpty(Trim(dgvFind.CurrentRow.Cells("LR_DATE").Value.ToString)) Then
                            dtpLrDate.Checked = True
                            dtpLrDate.Value = dgvFind.CurrentRow.Cells("LR_DATE").Value
                        Else
                            dtpLrDate.Checked = False
                        End If

                        ' The Is Nothing test runs first because AndAlso short-circuits; without
                        ' it, ToString on an empty cell would throw.
                        If Not (dgvFind.CurrentRow.Cells("TRANSPORTER_NAME").Value Is Nothing) AndAlso (Not String.IsNullOrEmpty(Trim(dgvFind.CurrentRow.Cells("TRANSPORTER_NAME").Value.ToString))) Then
                            cmbTransName.SelectedValue = dgvFind.CurrentRow.Cells("TRANSPORTER_NAME").Value
                        Else
                            ' An empty SelectedValue leaves the transporter blank, which
                            ' ValidateData's transporter checks look at.
                            cmbTransName.SelectedValue = ""
                        End If
                        If Not (dgvFind.CurrentRow.Cells("CASES").Value Is Nothing) AndAlso (Not String.IsNullOrEmpty(Trim(dgvFind.CurrentRow.Cells("CASES").Value.ToString))) Then
                            txtCaseNo.Text = dgvFind.CurrentRow.Cells("CASES").Value
                        Else
                            txtCaseNo.Text = ""
                        End If
                    End If
                    cmbReason.Text = dgvFind.CurrentRow.Cells("REASON_NAME").Value
                    txtRemark.Text = dgvFind.CurrentRow.Cells("REMARKS").Value
                    ' The earlier selection is cleared before the location name is written as
                    ' text, so a previously picked item does not remain behind the new name.
                    cmbToLoc.SelectedIndex = -1
                    cmbToLoc.Text = dgvFind.CurrentRow.Cells("LOC_NAME").Value
                    ' The STN number is shown only for TranType "R", matching cmdView_Click, which
                    ' needs an STN only in that case.
                    If TranType = "R" Then
                        cmbSTNno.SelectedIndex = -1
                        cmbSTNno.Text = dgvFind.CurrentRow.Cells("REF_USER_NO").Value
                    End If
                    tbIssueToScrap.SelectedTab = tbDetails
                    dtpDocDate.Checked = True
                End If
                ' Runs even when DocDetails is empty, because the grid rows come from the first
                ' table of the dataset, not from DocDetails.
                fillFlxDet(dstView, "Find")
            End With
        Catch ex As Exception
            txtInformation.Text = ex.Message()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies rows from the first table of dstDetails into FlxDet. Row 0 is the header, and columns
    ''' 1 to 7 hold product ID, code, name, batch, expiry, available quantity and scrap quantity;
    ''' ValidateData later compares columns 7 and 6.
    ''' </summary>
    Private Sub fillFlxDet(ByVal dstDetails As DataSet, ByVal strCallFrom As String)
        Try
            ' With no rows the grid is not touched, so whatever it held before stays on screen.
            If dstDetails.Tables(0).Rows.Count > 0 Then
                For Value = 0 To dstDetails.Tables(0).Rows.Count - 1
                    ' Grows the grid one data row per record after the header. For three records,
                    ' Rows is set to 2, 3 and then 4, leaving rows 1 to 3 for data.
                    FlxDet.Rows = Value + 2
                    With dstDetails.Tables(0).Rows(Value)
                        FlxDet.TextMatrix(Value + 1, 1) = .Item("Prod_ID")
                        FlxDet.TextMatrix(Value + 1, 2) = .Item("Prod_Code")
                        FlxDet.TextMatrix(Value + 1, 3) = .Item("Prod_Name")
                        FlxDet.TextMatrix(Value + 1, 4) = .Item("Batch_ID")
                        ' Expiry is shown as day/month/year; a value CDate cannot convert throws,
                        ' and the catch below turns that into an ApplicationException.
                        FlxDet.TextMatrix(Value + 1, 5) = CDate(.Item("EXP_DATE")).ToString("dd/MM/yyyy")
                        FlxDet.TextMatrix(Value + 1, 6) = .Item("AvlQty")
                        ' When a received document is opened through Find, column 7 shows the
                        ' recorded quantity and column 6 shows REF_QTY instead of AvlQty, on a
                        ' widened column.
                        If TranType = "R" And strCallFrom = "Find" Then
                            FlxDet.TextMatrix(Value + 1, 7) = .Item("Qty")
                            FlxDet.ColWidth(6) = 1500
                            FlxDet.TextMatrix(Value + 1, 6) = .Item("REF_QTY")
                        ElseIf UCase(gstrScrapQtyasAvlQty) = "TRUE" And _StrMode = "ADD" Then
                            FlxDet.TextMatrix(Value + 1, 7) = .Item("AvlQty")
                        Else
                            FlxDet.TextMatrix(Value + 1, 7) = .Item("ScrapQty")
                        End If
                    End With
                Next
            End If
        Catch ex As Exception
            ' Rethrows with the form type and failing method name appended to the message; the
            ' calling handlers catch this and show it in txtInformation and a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim blnCan As Boolean = True
        ' Returns if adding is not permitted or the button is disabled, which also guards the
        ' Ctrl+A shortcut path.
        If Not mblnCanAdd Or (Not cmdAdd.Enabled) Then
            Return
        End If
        ' The mode becomes "ADD" before the Head Office and date checks, so it stays "ADD" even
        ' when one of them stops the add.
        _StrMode = "ADD"
        Dim dtdDocdate As Date
        Dim objUtils As New Utilities.Utilities
        Dim objMisc As New BusServices.bsMiscelleanous
        Dim strChk As String
        ' Transactions are refused when the logged-in location code is "HDOF".
        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.WaitCursor

            ' A non-empty return is a message saying the document date is not allowed; it is shown
            ' followed by dtdDocdate in UI format, and the add stops there.
            strChk = objMisc.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtdDocdate, gStrLOBCode)

            If strChk <> "" Then
                Me.Cursor = Cursors.Arrow : MsgBox(strChk & objUtils.DateInUIFormat(dtdDocdate), MsgBoxStyle.Information, "Error Message") : Exit Sub
            End If


            ' The form is cleared before the new-document defaults are set, so those defaults are
            ' not lost.
            ClearForm()
            txtDocNo.Text = "New"
            dtpDocDate.Value = gStrLoginDate
            dtpRefDate.Value = gStrLoginDate

            dtpLrDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            ' blnCan is always True here, so Save is enabled exactly when mblnCanSave is True.
            CmdSave.Enabled = blnCan And mblnCanSave
            cmdView.Enabled = True
            ' Find and Add are disabled while a new document is open; cmdView is enabled so that
            ' stock can be loaded into the grid.
            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            txtRefNo.Focus()
            ' "ADD" is set again after ClearForm, so fillFlxDet sees this mode when cmdView_Click
            ' later fills the grid.
            _StrMode = "ADD"
        Catch ex As Exception
            txtInformation.Text = ex.Message()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Call ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Maps control characters to the buttons: 1 (Ctrl+A) adds, 19 (Ctrl+S) saves, 6 (Ctrl+F) finds
    ''' and 18 (Ctrl+R) cancels. Only cancel skips the visibility check.
    ''' </summary>
    Private Sub frmIssueToScrap_KeyPress(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyPressEventArgs) _
Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If cmdAdd.Visible = True Then
                cmdAdd_Click(sender, e)
            End If
        End If
        If Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then
                CmdSave_Click(sender, e)
            End If
        End If
        If Asc(e.KeyChar) = 6 Then
            If cmdFind.Visible = True Then
                cmdFind_Click(sender, e)
            End If
        End If
        If Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Each failure shows a message and exits, leaving
    ''' the function at its default of False. Checks run in order: reason, location, transport
    ''' group, grid quantities, remarks.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim blnChk As Boolean = False
        Dim blnFlag As Boolean

        If cmbReason.SelectedItem Is Nothing Then
            MsgBox("Please Select Issue From") : Exit Function
        End If
        ' The same control holds the location for both types; only the prompt changes, "To
        ' Location" for "L" and "From Location" for "R".
        If TranType = "L" Then
            If cmbToLoc.SelectedItem Is Nothing Then
                MsgBox("Please Select To Location") : cmbToLoc.Focus() : Exit Function
            End If
        ElseIf TranType = "R" Then
            If cmbToLoc.SelectedItem Is Nothing Then
                MsgBox("Please Select From Location") : cmbToLoc.Focus() : Exit Function
            End If
        End If
        ' For TranType "L", the transport fields are all or nothing: once any of LR number,
        ' checked LR date, transporter or a cases value is given, the others are required too.
        If TranType = "L" Then
            If Trim(txtLrNo.Text) <> "" Then
                If dtpLrDate.Checked = False Then
                    MsgBox("Please Select Lr Date") : dtpLrDate.Focus() : Exit Function
                ElseIf cmbTransName.SelectedValue Is Nothing Then
                    MsgBox("Please Select Transporter Name") : cmbTransName.Select() : Exit Function
                ElseIf Trim(txtCaseNo.Text) = "" Or Val(txtCaseNo.Text) = 0 Then
                    MsgBox("Please Enter Cases No.") : txtCaseNo.Focus() : Exit Function
                End If
            Else
                If dtpLrDate.Checked Then
                    If Trim(txtLrNo.Text) = "" Then
                        MsgBox("Please Enter Lr No.") : txtLrNo.Focus() : Exit Function
                    ElseIf cmbTransName.SelectedValue Is Nothing Then
                        MsgBox("Please Select Transporter Name") : cmbTransName.Select() : Exit Function
                    ElseIf Trim(txtCaseNo.Text) = "" Or Val(txtCaseNo.Text) = 0 Then
                        MsgBox("Please Enter Cases No.") : txtCaseNo.Focus() : Exit Function
                    End If
                Else
                    If cmbTransName.SelectedValue IsNot Nothing Then
                        If Trim(txtLrNo.Text) = "" Then
                            MsgBox("Please Enter Lr No.") : txtLrNo.Focus() : Exit Function
                        ElseIf dtpLrDate.Checked = False Then
                            MsgBox("Please Select Lr Date") : dtpLrDate.Focus() : Exit Function
                        ElseIf Trim(txtCaseNo.Text) = "" Or Val(txtCaseNo.Text) = 0 Then
                            MsgBox("Please Enter Cases No.") : txtCaseNo.Focus() : Exit Function
                        End If
                    Else
                        ' Any non-blank cases text, even "0", makes the LR number, LR date and
                        ' transporter required.
                        If Trim(txtCaseNo.Text) <> "" Or Val(txtCaseNo.Text) > 0 Then
                            If Trim(txtLrNo.Text) = "" Then
                                MsgBox("Please Enter Lr No.") : txtLrNo.Focus() : Exit Function
                            ElseIf dtpLrDate.Checked = False Then
                                MsgBox("Please Select Lr Date") : dtpLrDate.Focus() : Exit Function
                            ElseIf cmbTransName.SelectedValue Is Nothing Then
                                MsgBox("Please Select Transporter Name") : cmbTransName.Select() : Exit Function
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Val parses each cell, so blank or non-numeric cells count as 0. A scrap quantity of 12
        ' against 10 available fails, while 0 passes but does not count as an entry.
        For Ctr = 1 To FlxDet.Rows - 1
            If Val(FlxDet.TextMatrix(Ctr, 7)) > Val(FlxDet.TextMatrix(Ctr, 6)) Then
                MsgBox("Scrap Qty cannot be greater and available qty") : Exit Function
            End If
            If Val(FlxDet.TextMatrix(Ctr, 7)) < 0 Then
                MsgBox("Scrap Qty cannot be less than zero") : Exit Function
            End If
            If Val(FlxDet.TextMatrix(Ctr, 7)) > 0 Then
                blnFlag = True
            End If
        Next

        ' At least one row must have a scrap quantity above zero; an empty grid never sets
        ' blnFlag.
        If Not blnFlag Then
            MsgBox("Please mention scrap qty for atleast one product") : Exit Function
        End If

        ' Only an exactly empty remark is rejected; remarks made of spaces pass.
        If txtRemark.Text = "" Then
            MsgBox("Please mention remarks") : Exit Function
        End If

        blnChk = True
        ValidateData = blnChk
    End Function
    ''' <summary>
    ''' Loads the stock available for scrap into FlxDet for the chosen reason, using a different
    ''' service call for TranType "R". It then locks the reason and this button so the reason cannot
    ''' change under a filled grid.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim dstDetails As New DataSet
        Dim objIssueTo As New BusServices.wsIssueToScrap.wsIssueToScrap
        Dim objUtils As New Utilities.Utilities

        Dim ObjLocDetails As New DataSet
        Dim FromDate As String
        Dim ReasonCode As String
        Try
            ' FromDate is always empty when passed to either service call.
            FromDate = ""
            If TranType = "R" Then
                If cmbToLoc.SelectedItem Is Nothing Then
                    MsgBox("Please Select From Location") : cmbToLoc.Focus() : Exit Sub
                End If
                If cmbSTNno.SelectedItem Is Nothing Then
                    MsgBox("Please Select STN No.") : cmbSTNno.Focus() : Exit Sub
                End If
            End If
            If cmbReason.SelectedItem Is Nothing Then
                MsgBox("Please select Reason") : Exit Sub
            Else
                ' The reason code is taken from col2 of the selected item, not from its display
                ' text.
                ReasonCode = cmbReason.SelectedItem.col2
            End If
            Me.Cursor = Cursors.WaitCursor
            If TranType = "R" Then
                ' The location code comes from col2 of the location item and the STN key from col3
                ' of the STN item.
                dstDetails = objIssueTo.GetScrapFromLocations(gStrLocCode, cmbToLoc.SelectedItem.col2, gStrCompCode, gStrLOBCode, FromDate, ReasonCode, cmbSTNno.SelectedItem.col3)
                ' The filter compares LR_DATE with the login date. It decides only whether
                ' anything is loaded, because fillFlxDet reads the table rows themselves rather
                ' than this view.
                dstDetails.Tables(0).DefaultView.RowFilter = "LR_DATE <='" & gStrLoginDate & "'"
                If dstDetails.Tables(0).DefaultView.Count > 0 Then
                    Call fillFlxDet(dstDetails, "View")
                    If dstDetails.Tables("TaxDetails").Rows.Count > 0 Then
                        ' The tax data is kept only when TaxDetails has rows; otherwise
                        ' dstTaxDetails keeps its earlier value.
                        dstTaxDetails = dstDetails.Copy
                    End If
                Else
                    MessageBox.Show("Please check the Ref. No.,LR Date and Login Company.", "Snd", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                End If

            Else
                dstDetails = objIssueTo.cmdView_Click(gStrLocCode, gStrCompCode, gStrLOBCode, FromDate, ReasonCode)
                Call fillFlxDet(dstDetails, "View")
            End If
            ' These two controls stay enabled if the call above throws, because the catch skips
            ' these lines.
            cmbReason.Enabled = False
            cmdView.Enabled = False
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow : txtInformation.Text = ex.Message()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Resets the cursor on every path, including after the catch, which also resets it.
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Builds an "LRDtls" table of transport details from every dgvFind row that has both an LR
    ''' number and an LR date after trimming. Rows lacking either are left out, so the result can
    ''' have no rows.
    ''' </summary>
    Private Function CreateDataSet() As DataSet
        Try
            Dim dstLrDtls As DataSet = New DataSet
            Dim pdtTable As DataTable
            pdtTable = dstLrDtls.Tables.Add("LRDtls")
            pdtTable.Columns.Add("DOC_ID", Type.GetType("System.String"))
            ' String columns default to an empty string. LR_DATE has no default, so it stays
            ' DBNull unless a row sets it.
            pdtTable.Columns("DOC_ID").DefaultValue = ""
            pdtTable.Columns.Add("LR_NO", Type.GetType("System.String"))
            pdtTable.Columns("LR_NO").DefaultValue = ""
            pdtTable.Columns.Add("LR_DATE", Type.GetType("System.DateTime"))
            pdtTable.Columns.Add("TRANSPORTER_ID", Type.GetType("System.String"))
            pdtTable.Columns("TRANSPORTER_ID").DefaultValue = ""
            pdtTable.Columns.Add("CASES", Type.GetType("System.String"))
            pdtTable.Columns("CASES").DefaultValue = ""
            Dim drwNew As DataRow
            For ctr = 0 To dgvFind.Rows.Count - 1
                With dgvFind.Rows(ctr)
                    If Not String.IsNullOrEmpty(Trim(.Cells("LR_NO").Value.ToString)) And Not String.IsNullOrEmpty(Trim(.Cells("LR_DATE").Value.ToString)) Then
                        drwNew = dstLrDtls.Tables(0).NewRow
                        drwNew("DOC_ID") = .Cells("DOC_ID").Value
                        drwNew("LR_NO") = .Cells("LR_NO").Value
                        drwNew("LR_DATE") = .Cells("LR_DATE").Value
                        ' TRANSPORTER_ID is filled from the grid's TRANSPORTER_NAME cell, the same
                        ' value ViewIssueData assigns to cmbTransName.SelectedValue.
                        drwNew("TRANSPORTER_ID") = .Cells("TRANSPORTER_NAME").Value
                        drwNew("CASES") = .Cells("CASES").Value
                        dstLrDtls.Tables(0).Rows.Add(drwNew)
                    End If
                End With
            Next
            Return dstLrDtls
        Catch ex As Exception
            ' Uses the same rethrow pattern as fillFlxDet, adding the form type and failing method
            ' name to the message.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class

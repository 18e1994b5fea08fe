Imports VB = Microsoft.VisualBasic
Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the save payload from the grid, one DataRow per grid row, using the empty table
    ''' layout that GetGridDataSet puts into Tables(0).
    ''' </summary>
    Private Function FillGrd_DS() As DataSet
        Try

            Dim dsTemp As New DataSet
            Dim drTemp As DataRow

            GetGridDataSet(dsTemp)

            ' Starts at 1 to skip the header row.
            For gIntRow As Integer = 1 To flxChequeDetails.Rows - 1
                ' Rows without both a cheque number and a bank name are dropped without any
                ' message, so a half-typed row is neither saved nor reported.
                If flxChequeDetails.get_TextMatrix(gIntRow, 2) <> "" And flxChequeDetails.get_TextMatrix(gIntRow, 5) <> "" Then
                    drTemp = dsTemp.Tables(0).NewRow()
                    drTemp.Item("CHQNO") = flxChequeDetails.get_TextMatrix(gIntRow, 2)
                    drTemp.Item("BRANCHNAME") = flxChequeDetails.get_TextMatrix(gIntRow, 6)
                    drTemp.Item("BANKNAME") = flxChequeDetails.get_TextMatrix(gIntRow, 5)
                    drTemp.Item("ACCOUNTNO") = flxChequeDetails.get_TextMatrix(gIntRow, 8)
                    drTemp.Item("CHEQUEDATE") = flxChequeDetails.get_TextMatrix(gIntRow, 3)
                    ' Val parses only the leading number, so "1500" gives 1500, "1,500" gives 1
                    ' and "abc" gives 0.
                    drTemp.Item("CHEQUEAMOUNT") = Val(flxChequeDetails.get_TextMatrix(gIntRow, 7))
                    drTemp.Item("DOCID") = flxChequeDetails.get_TextMatrix(gIntRow, 10) 'get DocId for Insert/Update
                    drTemp.Item("ISUSED") = flxChequeDetails.get_TextMatrix(gIntRow, 9)
                    drTemp.Item("PayInslip") = flxChequeDetails.get_TextMatrix(gIntRow, 12)
                    drTemp.Item("PayInslipId") = flxChequeDetails.get_TextMatrix(gIntRow, 11)
                    drTemp.Item("Remarks") = flxChequeDetails.get_TextMatrix(gIntRow, 13)
                    ' New entries are always saved as active. In update mode the grid's column 14
                    ' is used, which FillGrid fills with "N" when the database value is null.
                    If _StrMode = "ADD" Then
                        drTemp.Item("Active") = "Y"
                    Else
                        drTemp.Item("Active") = flxChequeDetails.get_TextMatrix(gIntRow, 14)
                    End If
                    drTemp.Item("EXPDATE") = flxChequeDetails.get_TextMatrix(gIntRow, 4)
                    drTemp.Item("LOB_ID") = flxChequeDetails.get_TextMatrix(gIntRow, 0) ' to fill LOB ID for Add

                    dsTemp.Tables(0).Rows.Add(drTemp)
                End If
            Next

            FillGrd_DS = dsTemp

            ' Clearing the local variable leaves the returned DataSet intact, because the function
            ' result still refers to it.
            dsTemp = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            ' Rethrows with the form type name and failing method name attached. CmdSave_Click
            ' catches this and shows it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Packs the session globals, the selected account and pay-in slip, and the document type codes
    ''' into the service object that goes with every Insert or UpdateRecords call.
    ''' </summary>
    Private Function setBsProperties() As BusServices.WsBlankCheques.ObjBlankCheques
        Try
            Dim objAge As New BusServices.WsBlankCheques.ObjBlankCheques()
            With objAge
                .CompCode = gStrCompCode
                .LOBCode = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
                .Caption = Me.Text


                ' Both combos must have a selected item here. Otherwise the property access fails
                ' and the catch turns it into an ApplicationException.
                .cmbAccountCode = CStr(cmbAccountName.SelectedItem.col2)
                .cmbPayinslip = CStr(cmbPayinslip.SelectedItem.col2)

                .CONST_DOCTYPE_CHEQUES = "CQDD"
                .CONST_SUBDOCTYPE_BLANKCHEQUES = "BC"
                ' Only "P" selects the "PD" sub-type. Every other value of strChequeType,
                ' including an empty one, falls through to "TC".
                If strChequeType = "P" Then
                    .CONST_SUBDOCTYPE_POSTDATEDCHEQUES = "PD"
                Else
                    .CONST_SUBDOCTYPE_POSTDATEDCHEQUES = "TC"
                End If

                .strChequeType = strChequeType
                .SystemIp = gstrSystemIPAddress
            End With
            setBsProperties = objAge
            ' The reference has already been copied to the function result, so this does not
            ' affect what the caller receives.
            objAge = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSave.Click
        Dim dsTemp As DataSet
        Dim bs As BusServices.bsBlankCheques
        Dim WsBlankCheques As BusServices.WsBlankCheques.ObjBlankCheques
        Dim ret As String

        ' Guards against the Ctrl+S shortcut, which calls this handler even when the button is
        ' disabled.
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub

        ' Save is abandoned without a message here whenever the date format check returns False.
        If isSystemDateFormatDDMMYYYY(False) = False Then Exit Sub

        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    ' "No" throws away the pending edits by resetting the whole form.
                    CmdCancel_Click(eventSender, eventArgs)
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Me.Cursor = Cursors.AppStarting

                    ' Validation runs before setBsProperties, which reads the selected combo
                    ' items.
                    If ValidateForm() = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    bs = New BusServices.bsBlankCheques
                    dsTemp = New DataSet
                    WsBlankCheques = setBsProperties()

                    ret = ""
                    dsTemp = FillGrd_DS()

                    If _StrMode = "ADD" Then
                        ret = bs.Insert(dsTemp, WsBlankCheques)
                    ElseIf _StrMode = "UPDATE" Then
                        ret = bs.UpdateRecords(dsTemp, WsBlankCheques)
                    End If

                    ' The service reports failure by returning text that begins with "ERR".
                    ' Anything else is shown as an information message.
                    If Mid(ret, 1, 3) = "ERR" Then
                        MsgBox(ret, MsgBoxStyle.Critical, "Message")
                    Else
                        MsgBox(ret, MsgBoxStyle.Information, "Message")
                    End If

                    ' The form is reset only when the service did not return an error, so the
                    ' grid keeps its rows after a failed save.
                    If Mid(ret, 1, 3) <> "ERR" Then CmdCancel_Click(eventSender, eventArgs)

                    WsBlankCheques = Nothing
                    bs = Nothing
                    dsTemp = Nothing
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to its idle state: combos and text boxes are cleared, the grid is cut back
    ''' to its header row, and only Add and Find stay available, subject to permissions.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Dim blnState As Boolean = True
        Try
            Me.Cursor = Cursors.AppStarting

            cmbAccountName.Text = ""
            cmbAccountName.SelectedIndex = -1

            cmbAccountCode.Text = ""
            cmbAccountCode.SelectedIndex = -1

            cmbBankName.Text = ""
            cmbBankName.SelectedIndex = -1


            cmbPayinslip.Text = ""
            cmbPayinslip.SelectedIndex = -1

            txtAccountNo.Text = ""
            txtBankName.Text = ""
            txtBranchName.Text = ""
            txtChequeAmount.Text = ""
            txtChqNo.Text = ""
            txtInformation.Text = ""
            ' Setting Rows to 1 removes every data row but keeps the header.
            flxChequeDetails.Rows = 1

            CmdAdd.Enabled = blnState And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = blnState And mblnCanFind

            SetControlsVisible(False)
            Me.Cursor = Cursors.Default
            BrowseState()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies col3 of the chosen account into the account code combo, or clears that combo when
    ''' nothing is selected.
    ''' </summary>
    Private Sub cmbAccountName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAccountName.SelectedIndexChanged
        Try
            If cmbAccountName.SelectedItem IsNot Nothing Then
                cmbAccountCode.Text = CStr(cmbAccountName.SelectedItem.col3)
            Else
                cmbAccountCode.Text = ""
                cmbAccountCode.SelectedIndex = -1
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the account combo. It loads the bank list for the chosen account and
    ''' picks a default pay-in slip, but only when col1 of the selected item is not empty.
    ''' </summary>
    Private Sub cmbAccountName_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAccountName.Validated
        Try
            Dim bs As BusServices.bsBlankCheques
            Dim dstemp As DataSet
            Dim utils As Utilities.Utilities
            Dim arrComboFieldList() As String

            If cmbAccountName.SelectedItem IsNot Nothing Then
                If cmbAccountName.SelectedItem.col1 <> "" Then
                    bs = New BusServices.bsBlankCheques
                    dstemp = New DataSet
                    utils = New Utilities.Utilities
                    dstemp = bs.GetBank(gStrCompCode, gStrLocCode, CStr(cmbAccountName.SelectedItem.col2))
                    ' The list of field names passed to Fill_IBISCombo decides which DataSet
                    ' columns fill the bank combo.
                    arrComboFieldList = New String() {"Bank_Name", "Bank_Accno", "Bank_Branch", "Bank_Accno"}
                    utils.Fill_IBISCombo(cmbBankName, dstemp, arrComboFieldList)
                    bs = Nothing
                    dstemp = Nothing
                    utils = Nothing
                    ' "O" in col4 selects the second pay-in slip entry, and any other value
                    ' selects the first. The combo therefore must already hold at least two items,
                    ' or setting index 1 throws.
                    If cmbAccountName.SelectedItem.col4 = "O" Then
                        cmbPayinslip.SelectedIndex = 1
                    Else
                        cmbPayinslip.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the existing cheques of the selected account and cheque type. After a successful
    ''' lookup only Edit stays enabled.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFind.Click
        Dim dsTemp As DataSet
        Dim bs As BusServices.bsBlankCheques
        Dim blnState As Boolean = True

        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub

        Try
            If cmbAccountName.SelectedItem IsNot Nothing Then
                ' An item with an empty col1 counts as no selection.
                If cmbAccountName.SelectedItem.col1 = "" Then
                    MsgBox("Account Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            Else
                MsgBox("Account Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            bs = New BusServices.bsBlankCheques
            dsTemp = New DataSet

            dsTemp = bs.GetBlankCheqDetails(gStrCompCode, gStrLocCode, CStr(cmbAccountName.SelectedItem.col2), strChequeType)
            ' The grid is cleared before the result is checked, so an account with no cheques
            ' leaves an empty grid as well as the message.
            flxChequeDetails.Rows = 1
            If dsTemp.Tables(0).Rows.Count > 0 Then
                blnEnter_Cell = False
                FillGrid(dsTemp)
                SetControlsVisible(False)
                CmdAdd.Enabled = False
                CmdEdit.Enabled = blnState And mblnCanEdit
                CmdSave.Enabled = False
                CmdDelete.Enabled = False
            Else
                MsgBox("No Data Available For " & cmbAccountName.SelectedItem.col1 & ".", MsgBoxStyle.Information, "Message")
            End If

            bs = Nothing
            dsTemp = Nothing
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Appends one grid row per DataSet row below the rows already present. Callers clear the grid
    ''' first so that rows are not duplicated.
    ''' </summary>
    Private Sub FillGrid(ByVal dsTemp As DataSet)
        Try
            For gIntRowCnt As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                ' Moving the current row lets the set_TextMatrix calls below target the row just
                ' added.
                flxChequeDetails.Row = flxChequeDetails.Rows - 1
                ' Only the cheque number is trimmed. The other text columns are copied as stored,
                ' with database nulls shown as empty text.
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 2, If(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_no")), "", VB.LTrim(VB.RTrim(CStr(dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_no"))))))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 6, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_branch")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_branch")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 5, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_name")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_name")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 8, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_accno")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("bank_accno")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 3, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_dt")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_dt")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 7, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_amt")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("chq_amt")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 10, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("doc_id")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("doc_id")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 9, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("status")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("status")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 11, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("PayInslipId")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("PayInslipId")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 13, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("Remarks")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("Remarks")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 14, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("Active")), "N", dsTemp.Tables(0).Rows(gIntRowCnt).Item("Active")))
                ' The slip text is derived from the id: 1 gives "Local", and any other non-null
                ' id, for example 2, gives "OutStation".
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 12, If(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("PayInslipID")), "", VB.IIf(dsTemp.Tables(0).Rows(gIntRowCnt).Item("PayInslipID") = 1, "Local", "OutStation")))
                flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 4, VB.IIf(IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("Expected_dt")), "", dsTemp.Tables(0).Rows(gIntRowCnt).Item("Expected_dt")))

                'LOBID=0,LOBName=1 - LOBID & LOBName and Payinslip values Should be Filled from the DB Table
                '********************************* Added On 29-Feb-2012 **************************
                If IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("LOB_ID")) Then
                    flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 0, "")
                Else
                    flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 0, dsTemp.Tables(0).Rows(gIntRowCnt).Item("LOB_ID"))
                End If
                If IsDBNull(dsTemp.Tables(0).Rows(gIntRowCnt).Item("LOB_NAME")) Then
                    flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 1, "")
                Else
                    flxChequeDetails.set_TextMatrix(flxChequeDetails.Row, 1, dsTemp.Tables(0).Rows(gIntRowCnt).Item("LOB_NAME"))
                End If
                ' This runs for every row, so the combo ends up showing the SlipName of the last
                ' row loaded.
                cmbPayinslip.Text = dsTemp.Tables(0).Rows(gIntRowCnt).Item("SlipName")

            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form into update mode. Save is the only button left enabled, and the grid is
    ''' opened for entry.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        Dim blnState As Boolean = True
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        Try
            Me.Cursor = Cursors.AppStarting
            ' This mode makes CmdSave_Click call UpdateRecords, and makes FillGrd_DS keep each
            ' row's own Active value.
            _StrMode = "UPDATE"

            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = blnState And mblnCanSave
            CmdFind.Enabled = False
            CmdDelete.Enabled = False
            blnEnter_Cell = True

            chkNewBank.Checked = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the bank combo runs the same handler as changing its selection.
    ''' </summary>
    Private Sub cmbBankName_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBankName.Validated
        cmbBankName_SelectedIndexChanged(eventSender, eventArgs)
    End Sub

    Private Sub FrmBlankCheques_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl plus a letter arrives as a control character whose code is the letter's key code
        ' Xor 64. For example, Keys.A is 65, and 65 Xor 64 gives 1.
        If (Asc(eventArgs.KeyChar) = (System.Windows.Forms.Keys.A Xor 64)) Then 'Checking For Add (CTRL + A)
            ' Only visibility is checked here. Each handler checks its own Enabled state and
            ' permission flag.
            If CmdAdd.Visible Then
                CmdAdd_Click(eventSender, eventArgs)
            End If
        ElseIf (Asc(eventArgs.KeyChar) = (System.Windows.Forms.Keys.E Xor 64)) Then 'Checking For Edit (CTRL + E)
            If CmdEdit.Visible Then
                CmdEdit_Click(eventSender, eventArgs)
            End If
        ElseIf (Asc(eventArgs.KeyChar) = (System.Windows.Forms.Keys.S Xor 64)) Then 'Checking For Save (CTRL + S)
            If CmdSave.Visible Then
                CmdSave_Click(eventSender, eventArgs)
            End If
        ElseIf (Asc(eventArgs.KeyChar) = (System.Windows.Forms.Keys.F Xor 64)) Then 'Checking For Find(CTRL + F)
            If CmdFind.Visible Then
                CmdFind_Click(eventSender, eventArgs)
            End If
        ElseIf (Asc(eventArgs.KeyChar) = (System.Windows.Forms.Keys.R Xor 64)) Then
            If CmdCancel.Visible Then 'Checking For Refresh(CTRL + R)
                CmdCancel_Click(eventSender, eventArgs)
            End If
        End If
    End Sub

    Private Sub txtChqNo_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChqNo.GotFocus

    End Sub

End Class

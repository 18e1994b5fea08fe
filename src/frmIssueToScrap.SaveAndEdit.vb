Imports BusServices.wsIssueToScrap
Imports System.Windows.Forms
Imports Microsoft.Reporting.WinForms
Imports System.Data.SqlClient
Imports System.Data


Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------
    'Procedure : CmdSave_Click
    'Purpose   : Save the records against given confirmation in the DB
    'Input     : object, events
    'Output    : None
    '------------------------------------------------------------------------------------------------------
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        ' Both the permission flag and the button state must allow saving, so a disabled button
        ' that still gets a click event does nothing.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        'Check the date format 
        If Not isSystemDateFormatDDMMYYYY(False) Then Exit Sub

        Dim objIssRecSrv As New wsIssueToScrap
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case vbNo
                    Exit Sub
                Case vbYes
                    Me.Cursor = Cursors.WaitCursor
                    If _StrMode = "ADD" Then
                        ' Exit Sub skips the cursor reset after the Select, so the cursor is
                        ' restored here before leaving when validation fails.
                        If Not ValidateData() Then Me.Cursor = Cursors.Arrow : Exit Sub
                    End If

                    Dim lstrMsg As String
                    Dim OnlyGrdDetails As DataSet
                    Dim dstDetailsToSave As System.Data.DataSet
                    Dim toloc, strReason As String
                    Dim dtTaxdetails As DataTable
                    Dim dtTaxdataProductwise As DataTable

                    OnlyGrdDetails = New DataSet

                    dstDetailsToSave = New DataSet
                    dtTaxdetails = New DataTable
                    dtTaxdataProductwise = New DataTable

                    ' Target location and reason are set only in ADD mode. An issue ("I") sends
                    ' the literal text "NULL" as the target location; other types send col2 of the
                    ' chosen location.
                    If _StrMode = "ADD" Then
                        If TranType = "I" Then
                            toloc = "NULL"
                        Else
                            toloc = cmbToLoc.SelectedItem.col2
                        End If
                        strReason = cmbReason.SelectedItem.col2
                    End If

                    ' Only grid rows whose scrap quantity is non-zero make it into this dataset.
                    OnlyGrdDetails = AddGrdToDataset()
                    If dstTaxDetails.Tables.Contains("TaxDetails") Then
                        If dstTaxDetails.Tables("TaxDetails").Rows.Count > 0 Then
                            ' Copies are added because a DataTable can belong to only one DataSet,
                            ' and the originals still belong to dstTaxDetails.
                            dtTaxdetails = dstTaxDetails.Tables("TaxDetails").Copy
                            dtTaxdataProductwise = dstTaxDetails.Tables("TaxDataproductwise").Copy

                            OnlyGrdDetails.Tables.Add(dtTaxdetails)
                            OnlyGrdDetails.Tables.Add(dtTaxdataProductwise)
                        End If
                    End If
                    ' This dataset is only sent by the EDIT branch, through UpdateLRDtls.
                    dstDetailsToSave = CreateDataSet()

                    If TranType = "R" Then
                        ' A blank reference number is sent as an empty string, and an unchecked
                        ' date picker sends the fixed date 01/01/1899 instead of its value. The
                        ' receipt also passes col3 of the chosen source document.
                        lstrMsg = objIssRecSrv.InsertScarpFromLocations(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim, gstrUserId, 0, _
                                                                IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), _
                                                                IIf(dtpRefDate.Checked, dtpRefDate.Value, CDate("01/01/1899")), _
                                                                OnlyGrdDetails, strReason, toloc, cmbSTNno.SelectedItem.col3)
                    ElseIf TranType = "I" Or TranType = "L" Then
                        If _StrMode = "ADD" Then
                            ' Beyond the receipt arguments, this passes currency, exchange rate,
                            ' LR number and date, the transporter's SelectedValue and the case
                            ' count, where a blank case count is sent as 0.
                            lstrMsg = objIssRecSrv.Insert(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                  gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim, gstrUserId, 0, _
                                                                  IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), _
                                                                  IIf(dtpRefDate.Checked, dtpRefDate.Value, CDate("01/01/1899")), _
                                                                  OnlyGrdDetails, strReason, toloc, gstrCurrency, gstrExchangeRate, _
                                                                   IIf(txtLrNo.Text = "", "", txtLrNo.Text.Trim), _
                                                                   IIf(dtpLrDate.Checked, dtpLrDate.Value, CDate("01/01/1899")), _
                                                                  Trim(cmbTransName.SelectedValue), IIf(txtCaseNo.Text = "", 0, txtCaseNo.Text.Trim))
                        ElseIf _StrMode = "EDIT" Then
                            ' EDIT mode checks the find grid first and leaves with the cursor
                            ' restored if that check fails.
                            If Not ValidateGrdFind() Then Me.Cursor = Cursors.Arrow : Exit Sub
                            lstrMsg = objIssRecSrv.UpdateLRDtls(dstDetailsToSave)
                        End If
                    End If

                    MsgBox(lstrMsg)
                    ' Success is judged only by the service message containing "Successfully". Any
                    ' other text counts as a failure: it is kept in txtInformation and the form is
                    ' not cleared.
                    If lstrMsg.Contains("Successfully") Then
                        ClearForm()
                        _StrMode = ""
                    Else
                        MsgBox("Fail to Save Records", MsgBoxStyle.Information, "Message")
                        txtInformation.Text = lstrMsg
                    End If

                    OnlyGrdDetails = Nothing
            End Select
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ' Any exception is shown both in the information box and in a message box; the service
            ' object is released afterwards in either case.
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objIssRecSrv = Nothing
    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet from FlxDet with four string columns. Row 0 is skipped as the
    ''' header, and columns 1, 4, 6 and 7 give product, batch, available quantity and scrap
    ''' quantity. Val turns text into a number, so a cell holding "12" adds a row with ScrapQty
    ''' "12", while "" or "abc" gives 0 and that row is left out.
    ''' </summary>
    Public Function AddGrdToDataset() As System.Data.DataSet

        Dim tblDetail As DataTable = New DataTable
        Dim dtsDetail As DataSet = New DataSet
        Dim NewRowD As DataRow
        Dim I As Integer
        Dim columns As DataColumnCollection

        Try
            columns = tblDetail.Columns
            columns.Add("Prod_ID", Type.GetType("System.String"))
            columns.Add("Batch_ID", Type.GetType("System.String"))
            columns.Add("ScrapQty", Type.GetType("System.String"))
            columns.Add("AvlQty", Type.GetType("System.String"))
            columns = Nothing

            dtsDetail.Tables.Add(tblDetail)

            For I = 1 To FlxDet.Rows - 1
                With FlxDet
                    If Val(.TextMatrix(I, 7)) <> 0 Then
                        NewRowD = dtsDetail.Tables(0).NewRow
                        NewRowD("Prod_Id") = .TextMatrix(I, 1)
                        NewRowD("Batch_ID") = .TextMatrix(I, 4)
                        NewRowD("ScrapQty") = Val(.TextMatrix(I, 7))
                        NewRowD("AvlQty") = Val(.TextMatrix(I, 6))
                        dtsDetail.Tables(0).Rows.Add(NewRowD)
                    End If
                End With
            Next

            Return dtsDetail

        Catch ex As Exception
            ' Rethrows the message tagged with the form's type name and the failing method's name;
            ' the original exception is not attached.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------
    'Procedure : CmdEdit_Click
    'Purpose   : Allow editing of the missing LR details of the listed documents
    'Input     : object, events
    'Output    : None
    '------------------------------------------------------------------------------------------------------
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        ' Edit mode leaves only Cancel and, if allowed, Save usable. It then unlocks only the
        ' transport fields that are still empty in each listed document.
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Dim blnRetval As Boolean = True
        _StrMode = "EDIT"
        Try
            cmdAdd.Enabled = False
            CmdCancel.Enabled = True
            cmdFind.Enabled = False
            CmdSave.Enabled = blnRetval And mblnCanSave
            CmdEdit.Enabled = False
            For lint_Cnt As Integer = 0 To dgvFind.Rows.Count - 1 Step 1
                dgvFind.Rows(lint_Cnt).ReadOnly = False
                ' LR number, transporter and case count are locked or unlocked together based on
                ' whether LR_NO has text. LR_DATE is checked on its own, so a row with a number
                ' but no date allows only the date to be entered.
                If Not String.IsNullOrEmpty(Trim(dgvFind.Rows(lint_Cnt).Cells("LR_NO").Value.ToString)) Then 'empty string check
                    dgvFind.Rows(lint_Cnt).Cells("LR_NO").ReadOnly = True
                    dgvFind.Rows(lint_Cnt).Cells("TRANSPORTER_NAME").ReadOnly = True
                    dgvFind.Rows(lint_Cnt).Cells("CASES").ReadOnly = True
                Else
                    dgvFind.Rows(lint_Cnt).Cells("LR_NO").ReadOnly = False
                    dgvFind.Rows(lint_Cnt).Cells("TRANSPORTER_NAME").ReadOnly = False
                    dgvFind.Rows(lint_Cnt).Cells("CASES").ReadOnly = False
                End If

                If Not String.IsNullOrEmpty(Trim(dgvFind.Rows(lint_Cnt).Cells("LR_DATE").Value.ToString)) Then 'empty string check
                    dgvFind.Rows(lint_Cnt).Cells("LR_DATE").ReadOnly = True
                Else
                    dgvFind.Rows(lint_Cnt).Cells("LR_DATE").ReadOnly = False
                End If

            Next

            ' Shows the list tab. Any exception while unlocking rows is swallowed without a
            ' message.
            tbIssueToScrap.SelectedTab = tbView

        Catch ex As Exception
        End Try
    End Sub

    Private Sub FlxDet_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxDet.ClickEvent
        With FlxDet
            ' The quantity box appears only while saving is possible and the clicked row has text
            ' in column 2, so blank rows cannot be edited. It starts with the cell's current scrap
            ' value.
            txtQty.Visible = (CmdSave.Enabled And .TextMatrix(.Row, 2) <> "")
            txtQty.Text = .TextMatrix(.Row, 7)
        End With
    End Sub

    Private Sub FlxDet_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxDet.EnterCell
        ' Moves the overlay controls onto the new cell before applying the same visibility rule as
        ' a click.
        Call HorizontallyAlignAllControlsOnGrid()
        txtQty.Visible = (CmdSave.Enabled And FlxDet.TextMatrix(FlxDet.Row, 2) <> "")
        txtQty.Text = FlxDet.TextMatrix(FlxDet.Row, 7)
    End Sub

    Private Sub FlxDet_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxDet.Scroll
        ' Hidden on scroll because the overlay would no longer sit over its cell.
        txtQty.Visible = False
    End Sub

    Private Sub txtQty_KeyPress(ByVal sender As System.Object, ByVal e As KeyPressEventArgs) Handles txtQty.KeyPress
        Try
            ' Accepts digits without a decimal point, so scrap quantities are whole numbers.
            AllowNumbersOnly(e)
            DoNotAllowDecimal(e)
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        Try
            ' Every keystroke is written straight back into column 7 of the current row, so
            ' AddGrdToDataset reads the typed value without a separate commit step.
            FlxDet.TextMatrix(FlxDet.Row, 7) = txtQty.Text
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbToLoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbToLoc.Validated
        Try
            ' Only receipts load source documents. The list covers documents between this location
            ' and the chosen one, shown in four columns; an empty result clears the combo so no
            ' stale documents remain.
            If TranType = "R" Then

                If Not cmbToLoc.SelectedItem Is Nothing Then
                    Dim objissService As New wsIssueToScrap
                    Dim objds As New DataSet
                    Dim strMapping() As String
                    Dim strUtility As New Utilities.Utilities

                    objds = objissService.GetScrapDocuments(gStrLocCode, cmbToLoc.SelectedItem.col2, gStrCompCode, gStrLOBCode)
                    cmbSTNno.ColumnNum = 4
                    cmbSTNno.ColumnWidth = "200;10;10;10"
                    cmbSTNno.DropDownWidth = "200"
                    If objds.Tables(0).Rows.Count > 0 Then
                        strMapping = New String() {"USER_DOC_NO", "REASON_NAME", "DOC_ID", "REASON_ID"}

                        Call strUtility.Fill_IBISCombo(cmbSTNno, objds, strMapping)
                    Else
                        cmbSTNno.Items.Clear()

                    End If

                End If
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbSTNno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSTNno.Validated
        Try

            If TranType = "R" Then
                If Not cmbSTNno.SelectedItem Is Nothing Then
                    ' The index is cleared first so the reason combo shows the chosen document's
                    ' reason text rather than keeping an earlier selection.
                    cmbReason.SelectedIndex = -1
                    cmbReason.Text = cmbSTNno.SelectedItem.col2
                End If

            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

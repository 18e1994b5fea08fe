' Handles saving, finding and deleting returns on the return entry form, and filling the batch
' list for the chosen product. Saving validates the header, recomputes the document value from the
' detail grid, packs the header and detail tables into one DataSet and sends it to a WsRGA call
' chosen by strMODE and mblnRgaRequest. Finding turns the search fields into an SQL fragment that
' starts with " AND ", and ListData sends it to the service with the company, LOB and location
' codes, then lays out dgrdList. The permission flags mblnCanSave, mblnCanFind and mblnCanDelete,
' the mode string strMODE and the global company, LOB and location codes are state shared across
' these handlers.
Imports BusServices.WsUsers
Imports BusServices.WsProducts
Imports BusServices.WsBatch
Imports BusServices.WsSStock
Imports BusServices.WsSndAccount
Imports BusServices.WsRGA
Imports BusServices.WsBOM
Imports BusServices.WsDOS
Imports Microsoft.Reporting.WinForms
Imports System.Math
Imports System.Drawing.Printing
Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------------------
    'Purpose: Save the record into sales return according to the selection the sales return type.
    '-------------------------------------------------------------------------------------------
    'SAVE RECOREDS INTO THE RETURN TABLES
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objInfo As DataSet
        Dim objRGA As WsRGA
        Dim strMsg As String
        Try
            ' Checks both the permission flag and the button state, so a direct call to this
            ' handler still stops when saving is off.
            If (mblnCanSave = False) Or (CmdSave.Enabled = False) Then Exit Sub
            ' check if the date format of current system is DD/MM/YYYY
            If Not isSystemDateFormatDDMMYYYY(False) Then Exit Sub
            ' No discards the entry through CmdCancel_Click, Cancel leaves the screen as it is,
            ' and only Yes goes on to validation and saving.
            Select Case MsgBox("Save", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    'Validate Header
                    If ValidateHeader() = False Then Exit Sub
                    'Validate the Detail
                    If ValidateDetails() = False Then Exit Sub
                    ' Rewrites every line's Value cell and txtRgaValue from the current grid, so
                    ' the figures match the lines when the tables are built.
                    CalcluateDocValue()
                    Me.Cursor = Cursors.AppStarting
                    objInfo = New DataSet
                    objInfo.Tables.Add(GetHeaderTable())
                    objInfo.Tables.Add(GetDetailsTable())
                    objRGA = New WsRGA
                    ' In ADD mode mblnRgaRequest chooses between the request save and the return
                    ' save. In EDIT mode the update call is made only for requests.
                    If strMODE = "ADD" Then
                        If mblnRgaRequest = True Then
                            strMsg = objRGA.CmdSaveRequest_Click(objInfo)
                        Else
                            strMsg = objRGA.CmdSave_Click(objInfo)
                        End If
                    ElseIf strMODE = "EDIT" Then
                        If mblnRgaRequest = True Then
                            strMsg = objRGA.UpdateRequest_Click(objInfo)
                        End If
                    End If
                    Me.Cursor = Cursors.Default
                    ' Shows the text the service returned, then resets the form through CmdCancel
                    ' before SetdgrdDetails rebuilds the detail grid.
                    MsgBox(strMsg)
                    'Cancel the Control after Save
                    CmdCancel.PerformClick()
                    SetdgrdDetails()
                    objInfo = Nothing
                    objRGA = Nothing
            End Select
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Puts the cursor back first, because the wait cursor may already be set. The error is
            ' then rethrown with the form type and the failing method name added.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the division of the selected product and passes it as the division argument only
    ''' when the current LOB code appears in gstrInstitutionLobs. Otherwise "%" is passed. InStr
    ''' does a substring match, so any LOB code found anywhere in that string counts as an
    ''' institution LOB.
    ''' </summary>
    Private Sub cmdGetBatch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGetBatch.Click
        'Purpose The Batch will populated According to Selection of cmbProdName
        Dim objDS As New Data.DataSet
        Dim objBatch As New BusServices.WsBatch.WsBatch
        Dim objGloUtil As New [Utilities].Utilities
        Dim objRGA As New WsRGA
        Dim strDivisionCode As String
        Try
            ' The data source is cleared first, because a ComboBox's Items collection can't be
            ' changed while DataSource is set.
            cmbBatch.DataSource = Nothing
            cmbBatch.Items.Clear()
            strDivisionCode = objRGA.GetProductDivision(gStrCompCode, gStrLocCode, cmbProdName.SelectedValue, "")
            If InStr(gstrInstitutionLobs, gStrLOBCode) > 0 Then
                objDS = objBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, False, False, False, "", strDivisionCode, cmbProdName.SelectedValue, "%")
            Else
                objDS = objBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, False, False, False, "", "%", cmbProdName.SelectedValue, "%")
            End If
            ' Binds only when batches exist. With no rows the combo is left empty and unbound.
            If objDS.Tables(0).Rows.Count > 0 Then
                cmbBatch.DataSource = objDS.Tables(0)
                cmbBatch.ValueMember = "BATCH_ID"
                cmbBatch.DisplayMember = "BATCH_ID"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub cmbBatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBatch.SelectedIndexChanged

        Try
            ' Copies the shown batch id into txtBatch. When the selection is cleared, for example
            ' by unbinding the combo, the text box is left alone.
            If Me.cmbBatch.SelectedItem Is Nothing Then Return Else txtBatch.Text = cmbBatch.Text
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    '----------------------------------------------------------------------------------------
    'Purpose:        FIND RECORDS
    '-----------------------------------------------------------------------------------------
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        ' strFilter starts as Nothing, and VB concatenation treats that as empty text. Each filled
        ' field adds its own " AND " clause, so the result can be appended to the service query.
        Dim strFilter As String
        Try
            If (mblnCanFind = False) Or CmdFind.Enabled = False Then Exit Sub
            ' Doubles any single quote so it stays inside the SQL literal, e.g. AB'12 becomes
            ' USER_DOC_NO='AB''12'.
            If LTrim(RTrim(txtRgaNo.Text)) <> "" Then strFilter = " AND SndDocument.USER_DOC_NO='" & Replace(txtRgaNo.Text, "'", "''") & "'"
            ' The date is written month first as a text literal, matching the other date clauses
            ' here and in cmdViewRGA_Click.
            If DtpRGADate.Checked = True Then strFilter = strFilter & " AND SndDocument.DOC_DATE='" & DtpRGADate.Value.ToString("MM/dd/yyyy") & "'"
            ' REF_NO and REMARKS (below) use LIKE, so % or _ typed by the user act as wildcards.
            ' The other text fields must match exactly.
            If LTrim(RTrim(TxtRefNo.Text)) <> "" Then strFilter = strFilter & " AND SndRGA.REF_NO like '" & Replace(TxtRefNo.Text, "'", "''") & "'"
            If DtpRefDate.Checked = True Then strFilter = strFilter & " AND SndRGA.REF_DATE='" & DtpRefDate.Value.ToString("MM/dd/yyyy") & "'"
            ' The customer clause needs both a selected item and non-empty text, and the filter
            ' uses the account id from SelectedValue, not the shown name.
            If cmbCustName.SelectedItem Is Nothing = False Then
                If cmbCustName.Text <> "" Then strFilter = strFilter & " AND SndRGA.ACC_ID='" & Replace(CStr(cmbCustName.SelectedValue), "'", "''") & "'"
            End If
            If LTrim(RTrim(txtLRNo.Text)) <> "" Then strFilter = strFilter & " AND SndRGA.CUST_LR_NO='" & Replace(txtLRNo.Text, "'", "''") & "'"
            If DtpLRDate.Checked = True Then strFilter = strFilter & " AND SndRGA.CUST_LR_DATE='" & DtpLRDate.Value.ToString("MM/dd/yyyy") & "'"
            If LTrim(RTrim(txtRemarks.Text)) <> "" Then strFilter = strFilter & " AND SndDocument.REMARKS Like '" & Replace(txtRemarks.Text, "'", "''") & "'"
            ' The list tab and FIND mode are set only after ListData returns. If it throws, the
            ' Catch shows the error and both stay as they were.
            ListData(strFilter)
            Me.sstabMain.SelectedTab = sstabList
            strMODE = "FIND"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Sends a one-row HDR table to the service and binds the result to dgrdList. The FILTER column
    ''' carries the caller's fragment unchanged.
    ''' </summary>
    Private Sub ListData(ByVal strFilter As String)
        'Purpose: Display records in sales return list
        '-----------------------------------------------------------------------------------------
        Dim objRGA As WsRGA
        Dim objDS, objDS1 As DataSet
        Dim objRow As DataRow
        Dim objDT As DataTable
        Dim i As Integer
        Try
            objDS = New DataSet
            objDS1 = New DataSet
            objRGA = New WsRGA
            objDT = New DataTable
            objDT.TableName = "HDR"
            objDT.Columns.Add("COM_ID")
            objDT.Columns.Add("LOB_ID")
            objDT.Columns.Add("LOC_ID")
            objDT.Columns.Add("FILTER")
            objDT.Columns.Add("ISREQUEST")

            objRow = objDT.NewRow()
            objRow("COM_ID") = gStrCompCode
            ' When single-request mode is on and the LOB is not listed in gstrInstitutionLobs,
            ' LOB_ID is sent the company code rather than the LOB code.
            If gblnSingleRGARequest = True And InStr(gstrInstitutionLobs, gStrLOBCode) = 0 Then
                objRow("LOB_ID") = gStrCompCode
            Else
                objRow("LOB_ID") = gStrLOBCode
            End If
            objRow("LOC_ID") = gStrLocCode
            objRow("FILTER") = strFilter
            ' The request flag travels as the text "TRUE" or "FALSE", not as a Boolean.
            If mblnRgaRequest = True Then
                objRow("ISREQUEST") = "TRUE"
            Else
                objRow("ISREQUEST") = "FALSE"
            End If
            objDT.Rows.Add(objRow)
            objDT.TableName = "HDR"
            objDS.Tables.Add(objDT)
            objDS1 = objRGA.CmdFind_Click(objDS)
            dgrdList.DataSource = Nothing
            ' Unbinding first and binding a copy made by DefaultView.ToTable gives the grid a
            ' fresh table for each search.
            dgrdList.DataSource = objDS1.Tables(0).DefaultView.ToTable()
            ' Hides the listed columns by name. A name the result lacks is simply never matched,
            ' so extra names do no harm.
            For i = 0 To dgrdList.Columns.Count - 1
                With dgrdList.Columns(i)
                    If .Name = "DOC_ID" Or _
                    .Name = "DOC_NO" Or _
                    .Name = "ACC_ID" Or _
                    .Name = "STATUS" Or _
                    .Name = "FRC_VALUE" Or _
                    .Name = "ACC_NAME_CITY" Or _
                    .Name = "CN_DOC_ID" Or _
                    .Name = "FREIGHT" Or _
                    .Name = "CARTON_REF_NO" Or _
                    .Name = "NO_OF_CARTONS" Or _
                    .Name = "IS_CONVERTED" Or _
                .Name = "ISVAT_INV" Or _
                .Name = "FRIEGHT" Or _
                .Name = "RGA_NO" Or _
                .Name = "RGA_DATE" Or _
                .Name = "CST_REIMBURSEMENT" Then
                        .Visible = False
                    End If
                End With
            Next

            ' Runs after the hiding loop, so the two carton columns are shown again when carton
            ' details are enabled.
            If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                dgrdList.Columns("NO_OF_CARTONS").Visible = True
                dgrdList.Columns("CARTON_REF_NO").Visible = True
            End If

            ' These lookups by name throw if the result lacks a column, including "Print". The
            ' Catch then rethrows with the form name.
            With dgrdList
                If mblnRgaRequest = True Then
                    .Columns("USER_DOC_NO").HeaderText = "Req. No."
                    .Columns("DOC_DATE").HeaderText = "Req. Date"
                    ' ADJ_STATUS is hidden for requests, but it still gets the header text and
                    ' width set below.
                    .Columns("ADJ_STATUS").Visible = False
                Else
                    .Columns("USER_DOC_NO").HeaderText = "RGA No."
                    .Columns("DOC_DATE").HeaderText = "RGA Date"
                End If
                .Columns("REMARKS").HeaderText = "Remarks"
                .Columns("REF_NO").HeaderText = "Ref. No."
                .Columns("REF_DATE").HeaderText = "Ref. Date"
                .Columns("RGA_FRC_VALUE").HeaderText = "RGA Value"
                .Columns("CUST_LR_NO").HeaderText = "LR No."
                .Columns("CUST_LR_DATE").HeaderText = "LR Date"
                .Columns("ACC_NAME").HeaderText = "Customer Name"
                .Columns("ACC_CODE").HeaderText = "Customer Code"
                .Columns("ADJ_STATUS").HeaderText = "CN Converted"
                .Columns("NO_OF_CARTONS").HeaderText = "No.Of Cartons"
                .Columns("CARTON_REF_NO").HeaderText = "Carton Ref.No."
                .Columns("APPROVAL_STATUS").HeaderText = "Approved"

                .Columns("USER_DOC_NO").Width = 75
                .Columns("DOC_DATE").Width = 80
                .Columns("REMARKS").Width = 90
                .Columns("REF_NO").Width = 75
                .Columns("REF_DATE").Width = 80
                .Columns("RGA_FRC_VALUE").Width = 80
                .Columns("CUST_LR_NO").Width = 90
                .Columns("CUST_LR_DATE").Width = 90
                .Columns("ACC_NAME").Width = 90
                .Columns("ACC_CODE").Width = 90
                .Columns("ADJ_STATUS").Width = 90
                .Columns("NO_OF_CARTONS").Width = 90
                .Columns("CARTON_REF_NO").Width = 90
                .Columns("APPROVAL_STATUS").Width = 50
                .Columns("Print").Width = 40
                .Columns("RGA_FRC_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("RGA_FRC_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Print").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Print").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Sub
    '----------------------------------------------------------------------------------------
    'Purpose:        DELETE RECORDS
    '-----------------------------------------------------------------------------------------
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim objRGA As WsRGA
        Dim objInfo As DataSet
        Dim strMsg As String
        Try
            ' Without delete permission nothing changes. Past this check the button is disabled
            ' before any further test.
            If mblnCanDelete = False Then Exit Sub
            CmdDelete.Enabled = False
            objRGA = New WsRGA
            objInfo = New DataSet
            ' Only records whose status is not "N" go further, and only requests are reversed;
            ' plain returns fall through with nothing done.
            If TxtStatus.Text <> "N" Then
                If mblnRgaRequest = True Then
                    ' A non-empty Tag marks a request that already has an RGA. A Tag of Nothing
                    ' counts as empty under VB's string comparison.
                    If TxtStatus.Tag <> "" Then
                        MsgBox("This RGA Request can't be Deleted as RGA is already generated against" & _
                                " this Request", MsgBoxStyle.Information, "Message")
                        Return
                    End If
                    If MsgBox("Request No. - " & txtRgaNo.Text & "  will be reversed. " & vbCrLf & _
                            "Continue ?", MsgBoxStyle.YesNo, "Meesage") = MsgBoxResult.Yes Then
                        objInfo.Tables.Add(GetHeaderTable())
                        ' Only the header table is sent for reversal. Any returned message is
                        ' shown, and the form is reset either way.
                        strMsg = objRGA.CmdDeleteRequest_Click(objInfo)
                        If strMsg <> "" Then MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                        CmdCancel_Click(sender, e)
                    End If
                Else
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' For each real line, value is (RET_QTY - RET_FQTY) times MRP when gblnIsRGAOnMRP is "TRUE",
    ''' otherwise times PRICE. The result is written to the Value cell and added to the total. For
    ''' example, lines of 10, 2 and 40 and of 5, 0 and 12.3 give 320 + 61.5 = 381.5. Val turns blank
    ''' cells into 0.
    ''' </summary>
    Private Sub CalcluateDocValue()
        Dim Value, DocValue As Double
        Dim i As Integer
        Try
            DocValue = 0
            For i = 0 To dgrdDetails.Rows.Count - 1
                If dgrdDetails.Rows(i).IsNewRow Then Continue For ' Mono can't write into the new row of a bound grid; it holds no line.
                Value = 0
                If UCase(gblnIsRGAOnMRP) = "TRUE" Then
                    Value = (Val(dgrdDetails.Rows(i).Cells("RET_QTY").Value) - Val(dgrdDetails.Rows(i).Cells("RET_FQTY").Value)) * _
                    Val(dgrdDetails.Rows(i).Cells("MRP").Value)
                Else
                    Value = (Val(dgrdDetails.Rows(i).Cells("RET_QTY").Value) - Val(dgrdDetails.Rows(i).Cells("RET_FQTY").Value)) * _
                    Val(dgrdDetails.Rows(i).Cells("PRICE").Value)
                End If
                dgrdDetails.Rows(i).Cells("Value").Value = Value
                ' The total is read back from the cell, so it adds up what the grid actually
                ' holds.
                DocValue += Val(dgrdDetails.Rows(i).Cells("Value").Value)
            Next
            ' The total is rounded to two decimals before it goes into the text box.
            txtRgaValue.Text = Math.Round(DocValue, 2)
            txtRgaValue.Text = Replace(txtRgaValue.Text, ",", "")
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in screen order and stop at the first failure, which shows a message and moves
    ''' focus to that control. Exit Function returns the Boolean default, False, so only a run that
    ''' passes every check reaches the Return True.
    ''' </summary>
    Private Function ValidateHeader() As Boolean
        Try
            'Customer Name Cannot be Blank
            If cmbCustName.SelectedItem Is Nothing = False Then
                If cmbCustName.Text = "" Then
                    MsgBox("Customer Name Cannot be blank", MsgBoxStyle.Information, "Message")
                    cmbCustName.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Customer Name Cannot be blank", MsgBoxStyle.Information, "Message")
                cmbCustName.Focus()
                Exit Function
            End If
            'LR No. Cannot be Blank
            If Trim(txtLRNo.Text) = "" Then
                MsgBox("LR No Cannot be blank", MsgBoxStyle.Information, "Message")
                txtLRNo.Focus()
                Exit Function
            End If
            ' The Ref date is optional, but when it is ticked it must not be later than the RGA
            ' date. The pickers' values compare with their time parts included.
            If DtpRefDate.Checked = True Then
                If (DtpRefDate.Value > DtpRGADate.Value) Then
                    MsgBox("Ref Date Cannot be Greater Than The RGA Date.", MsgBoxStyle.Information, "Message")
                    DtpRefDate.Focus()
                    Exit Function
                End If
            End If
            ' LR Date Cannot be Greater Than The RGA Date.
            If DtpLRDate.Checked = True Then
                If (DtpLRDate.Value > DtpRGADate.Value) Then
                    MsgBox("LR Date Cannot be Greater Than The RGA Date.", MsgBoxStyle.Information, "Message")
                    DtpLRDate.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Enter LR Date.", MsgBoxStyle.Information, "Message")
                DtpLRDate.Focus()
                Exit Function
            End If

            ' Carton fields are required only when both settings are "TRUE".
            If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                If txtCartonNo.Text = "" Then       'No. of Cartons Must be entered.
                    MsgBox("Enter No. of Cartons", vbInformation, "Message")
                    txtCartonNo.Focus()
                    Exit Function
                End If
                If txtCartonRefNo.Text = "" Then    'Carton Reference Number Must be entered.
                    MsgBox("Enter Carton Reference No.", vbInformation, "Message")
                    txtCartonRefNo.Focus()
                    Exit Function
                End If
            End If

            ' Counts the days from the LR date to the login date and checks them against the
            ' allowed gap. For example, an LR date 19 days before login with a limit of 15 is
            ' rejected. A blank setting gives Val 0, so any earlier LR date fails.
            If DateDiff("d", DtpLRDate.Value, gStrLoginDate) > Val(gintRGALRDateDifference) Then
                MsgBox(" Difference between LR Date and RGA Date should be Less than or Equal to " & _
                Val(gintRGALRDateDifference) & ".", vbInformation, "Message")
                DtpLRDate.Focus()
                Exit Function
            End If

            Return True     'return true when all validation check.
        Catch ex As Exception
            ' Sets False before rethrowing, though the caller gets the exception, not this value.
            ValidateHeader = False
            txtInformation.Text = "ERROR Occured : " + ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class

Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System
Imports System.Data
Imports BLWrapper = BusServices.WSCDMiscelleanous


Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes; the first failing check shows a message, usually
    ''' moves focus to the offending control and returns False, so the checks run in the order
    ''' written and the user sees one problem at a time. Unexpected errors are rethrown as an
    ''' ApplicationException carrying the form and method name, so callers must catch them.
    ''' </summary>
    Public Function ValidateField() As Boolean
        '--- Validate all mendatory fields

        Dim objMisc As New BusServices.bsMiscelleanous
        Dim objWSMisc As New BusServices.WSMisc.WSMisc
        Dim dtmLastYearDate As Date
        Try
            ' Default result, so every early Exit Function reports failure without setting it
            ' again.
            ValidateField = False

            ' Remarks are required only when the company, LOB and location parameter read from
            ' IbisParameters.xml equals "TRUE" in any letter case; any other value, including an
            ' empty one, leaves remarks optional.
            If UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRemarksMandatoryForCNDN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" And Trim(txtRemark.Text) = "" Then
                MsgBox("Enter Remark", MsgBoxStyle.Information, "Message")
                txtRemark.Focus()
                Exit Function
            End If

            If cmbCustomer.Text = "" Then
                MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                cmbCustomer.Focus()
                Exit Function
            End If

            If cmbMiscReason.Text = "" Then
                MsgBox("Select Reason", MsgBoxStyle.Information, "Message")
                cmbMiscReason.Focus()
                Exit Function
            End If

            ' A selected reason whose third column is "Y" is refused, and the message names the
            ' note kind from gblnCN.
            If cmbMiscReason.SelectedItem.col3 = "Y" Then
                MsgBox(IIf(gblnCN = True, "Credit ", "Debit ") & "Note cannot be raised for : " & cmbMiscReason.Text, MsgBoxStyle.Information, "Message")
                cmbMiscReason.Focus()
                Exit Function
            End If

            If dtpRefDate.Checked = True Then
                ' DateDiff counts days from the reference date to the document date, so it is
                ' positive only when the reference date is earlier; for example, reference 1 March
                ' and document 5 April gives 35, which exceeds 31 and is rejected.
                If DateDiff(DateInterval.Day, dtpRefDate.Value, dtpDocDate.Value) > 31 Then
                    MsgBox("Invalid Reference Date.", MsgBoxStyle.Information, "Message")
                    dtpRefDate.Focus()
                    Exit Function
                End If

                If dtpRefDate.Value > dtpDocDate.Value Then
                    MsgBox("Reference Date cannot be greater than Document Date.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                ' Also compares the reference date with the login date, showing its own message
                ' when it is later.
                ValidateDate()
            End If

            ' Val yields 0 for empty or non-numeric text, so a blank or unreadable amount fails
            ' here just like an explicit zero.
            If Val(txtAmount.Text) = 0 Then
                MsgBox("Cannot raise " & IIf(gblnCN = True, "Credit ", "Debit ") & "Note for Customer No : " & cmbCustomer.SelectedItem.col1 & " as Credit Note Amount is below minimum Limit", MsgBoxStyle.Information, "Message")
                txtAmount.Focus()
                Exit Function
            End If

            ' Last day of the previous year for this company, location, LOB and year; it is the
            ' only document date accepted besides the login date.
            dtmLastYearDate = objWSMisc.GetLastYearDate(gStrCompCode, gStrLocCode, gStrLOBCode, gStrLOBYear, gStrLoginDate)

            '-- Document Date must be within the login Year
            If dtpDocDate.Value <> gStrLoginDate Then
                ' Together with the outer test, the document date must equal either the login date
                ' or that previous-year date; any other date fails.
                If dtpDocDate.Value <> dtmLastYearDate Then
                    MsgBox("Invalid Document Date Entered ! Transaction Date should Previous Year last Day or Login Date " & gStrLoginDate & ".", MsgBoxStyle.Information, "Message")
                    dtpDocDate.Focus()
                    Exit Function
                End If
            End If

            '----------------------------------------------------------------
            If gblnJobWorkInvoice = True Then
                ' GST percentage is required for job work forms and, in the next block, whenever
                ' the sub-transaction type contains "G"; only emptiness is tested, not the value
                ' itself.
                If txtGSTPer.Text = "" Then
                    MsgBox("Enter GST Percentage", MsgBoxStyle.Information, "Message")
                    txtGSTPer.Focus()
                    Exit Function
                End If
            End If
            If gstrSubTranType.Contains("G") = True Then
                If txtGSTPer.Text = "" Then
                    MsgBox("Enter GST Percentage", MsgBoxStyle.Information, "Message")
                    txtGSTPer.Focus()
                    Exit Function
                End If
            End If

            ValidateField = True

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            txtInformation.Text = ex.Message
            ' TargetSite names the method where the original exception was raised, which is
            ' appended after the form's type name.
            Throw New System.ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Runs only when saving is permitted and the button is enabled, which also holds when the
    ''' Ctrl+S handler calls it directly. The flow is date format check, confirmation,
    ''' ValidateField, document codes from setProperties, then InsertCNDNRequest or InsertCNDN; the
    ''' form clears only when the returned message contains "Successfully".
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        '--- Save
        Dim strMessage As String
        Dim strRefNo As String
        Dim dtsGST As DataSet
        Dim objMisc As BusServices.bsCDMiscelleanous
        Dim arrCustomerDetails As BLWrapper.CustomerDetails()
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub

        '--- Check for system dateformat 
        If Not isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        objMisc = New BusServices.bsCDMiscelleanous
        Try

            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.No
                    '-- Do Nothing
                    Exit Sub

                Case MsgBoxResult.Yes
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    If ValidateField() = True Then
                        ' Replaces the instance created above with one carrying DocType,
                        ' SubDocType, CDDocType and Status for the current form mode.
                        objMisc = setProperties()

                        ' The linked invoice is optional; its second column is sent as the
                        ' reference, otherwise an empty string.
                        If cmbInvoice.SelectedItem IsNot Nothing Then
                            strRefNo = cmbInvoice.SelectedItem.col2
                        Else
                            strRefNo = ""
                        End If
                        dtsGST = New DataSet
                        dtsGST = AddGSTDataToDataset()
                        ' Both calls take identical arguments, and the flag only chooses between a
                        ' request and a direct note. Reason, GL account and customer are read from
                        ' their selected items' columns, so each of those combos needs a selection
                        ' by this point or the handler below reports the exception.
                        If gblnCNDNRequest = True Then
                            strMessage = objMisc.InsertCNDNRequest(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, objMisc.DocType, objMisc.SubDocType, _
                                                                   objMisc.CDDocType, gStrLOBYear, dtpDocDate.Value(), Trim(txtRemark.Text), gstrUserId, gstrCDReasonType, _
                                                                   cmbMiscReason.SelectedItem.col2, Trim(txtAmount.Text), strRefNo, Trim(txtRefNo.Text), _
                                                                   dtpRefDate.Value.ToShortDateString, cmbGlAccount.SelectedItem.col1, _
                                                                   objMisc.Status, gstrCurrency, gstrExchangeRate, cmbCustomer.SelectedItem.col3, arrCustomerDetails, dtsGST, Nothing)
                        Else
                            strMessage = objMisc.InsertCNDN(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, objMisc.DocType, objMisc.SubDocType, _
                                                            objMisc.CDDocType, gStrLOBYear, dtpDocDate.Value(), Trim(txtRemark.Text), gstrUserId, gstrCDReasonType, _
                                                            cmbMiscReason.SelectedItem.col2, Trim(txtAmount.Text), strRefNo, Trim(txtRefNo.Text), _
                                                            dtpRefDate.Value.ToShortDateString, cmbGlAccount.SelectedItem.col1, _
                                                            objMisc.Status, gstrCurrency, gstrExchangeRate, cmbCustomer.SelectedItem.col3, arrCustomerDetails, dtsGST, Nothing)
                        End If


                        MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        ' Success is judged only from the wording of the returned message; any
                        ' other text leaves the entries on screen for correction.
                        If strMessage.Contains("Successfully") = True Then
                            ClearForm()
                            ' The note just saved is the DOS print's until another is found or saved.
                            txtDocNo.Tag = objMisc.DocIds
                        End If
                    End If
                    ' Also reached when validation fails, because ValidateField returns before
                    ' anything is saved.
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow
            End Select
        Catch ex As Exception
            ' Exceptions from validation, property setup or the service all end here, so the wait
            ' cursor is reset and the message is shown in both the information box and a dialog.
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objMisc = Nothing
    End Sub

    ''' <summary>
    ''' Maps the three mode flags to document codes. gblnCN is tested first, so a credit note
    ''' ignores gblnJobWorkInvoice, and job work ignores gstrSubTranType in favour of fixed codes.
    ''' For example, gblnCN False, gblnJobWorkInvoice True and gblnCNDNRequest False give DBNT, JI,
    ''' D and JI.
    ''' </summary>
    Public Function setProperties() As BusServices.bsCDMiscelleanous
        Dim objMisc As BusServices.bsCDMiscelleanous
        objMisc = New BusServices.bsCDMiscelleanous

        If gblnCN = True Then
            If gblnCNDNRequest = True Then
                objMisc.DocType = "CNRQ"
                objMisc.SubDocType = gstrSubTranType
                objMisc.CDDocType = "C"
                objMisc.Status = "CN"
            Else
                objMisc.DocType = "CRNT"
                objMisc.SubDocType = gstrSubTranType
                objMisc.CDDocType = "C"
                objMisc.Status = "CN"
            End If
        ElseIf gblnJobWorkInvoice = True Then
            ' Job work requests keep DocType "DBNT" and differ from a direct job work note only by
            ' SubDocType "DA".
            If gblnCNDNRequest = True Then
                objMisc.DocType = "DBNT"
                objMisc.SubDocType = "DA"
                objMisc.CDDocType = "D"
                objMisc.Status = "JI"
            Else
                objMisc.DocType = "DBNT"
                objMisc.SubDocType = "JI"
                objMisc.CDDocType = "D"
                objMisc.Status = "JI"
            End If
        Else
            If gblnCNDNRequest = True Then
                objMisc.DocType = "DNRQ"
                objMisc.SubDocType = gstrSubTranType
                objMisc.CDDocType = "D"
                objMisc.Status = "DN"
            Else
                objMisc.DocType = "DBNT"
                objMisc.SubDocType = gstrSubTranType
                objMisc.CDDocType = "D"
                objMisc.Status = "DN"
            End If
        End If
        setProperties = objMisc
        objMisc = Nothing
    End Function

    ''' <summary>
    ''' Prepares the form for a new note: refuses head office, clears the entries, decides whether
    ''' the document date is fixed or editable, then switches the buttons into new-record mode.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim M_InNewRecordMode As Boolean = True
        Dim strMessage As String
        Dim mdtmSystemDate As Date

        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub
        Try
            Dim objUtility = New Utilities.Utilities

            ' The head office location code blocks entry before anything is cleared.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            Dim objMisc As New BusServices.bsMiscelleanous


            ClearForm()

            ' Users missing from the list have CheckDocDate consulted; a non-empty message is
            ' shown with the system date and stops the add, while an empty one fixes the document
            ' date to the login date and locks it.
            If gstrEnableDocDateForUsers.Contains("," & gstrUserId & ",") = False Then

                strMessage = objMisc.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, mdtmSystemDate, gStrLOBCode)
                If strMessage <> "" Then
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow
                    MsgBox(strMessage & "" & objUtility.DateInUIFormat(mdtmSystemDate), MsgBoxStyle.Information, "Error Message")
                    Exit Sub
                Else
                    dtpDocDate.Value = gStrLoginDate
                    dtpDocDate.Enabled = False
                End If
            Else
                dtpDocDate.Enabled = True
            End If


            ' Checking the document date matters later because BuildString filters on it only
            ' while it is checked.
            dtpDocDate.Checked = True
            ' "New" marks the document number as not yet assigned and cannot be edited.
            txtDocNo.Text = "New"
            txtDocNo.Enabled = False
            txtRefNo.Focus()

            ' Find and Add stay disabled while a new record is open; Save is enabled only if the
            ' user has save permission.
            cmdFind.Enabled = False
            CmdSave.Enabled = M_InNewRecordMode And mblnCanSave
            cmdAdd.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Validation errors are shown in a dialog rather than cancelling the focus change, since
    ''' e.Cancel is never set.
    ''' </summary>
    Private Sub dtpRefDate_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpRefDate.Validating
        '-- Checking date validation
        Try

            If mblnAddFlag Then
                ValidateDate()
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a reference date later than the login date with a message and refocus; it returns
    ''' nothing, so callers cannot tell whether the date passed.
    ''' </summary>
    Public Sub ValidateDate()
        Dim dtmSysDate As Date
        Dim objMisc As New BusServices.bsCDMiscelleanous
        Dim objUtility As New Utilities.Utilities

        Try

            If dtpRefDate.Value > gStrLoginDate Then
                MsgBox("Enter Date cannot be Greater than " & gStrLoginDate.ToString("dd/MM/yyyy"), MsgBoxStyle.Critical, "Message")
                dtpRefDate.Focus()
                Exit Sub
            End If

            objMisc = Nothing
            objUtility = Nothing
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Searches notes of the current kind and lists them in both the DataGrid and the flex grid,
    ''' switching to the view tab when any are found. Runs only when finding is permitted and the
    ''' button is enabled.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click

        Dim dtsFind As DataSet
        Dim objMisc As BusServices.bsCDMiscelleanous
        Dim M_int_Counter As Long
        Dim dtsRowFind As DataRow

        If Not mblnCanFind Or Not cmdFind.Enabled Then Exit Sub

        objMisc = New BusServices.bsCDMiscelleanous
        dtsFind = New DataSet
        Try

            ' Shrinks the flex grid to its header row and unbinds the DataGrid, so results from an
            ' earlier search never remain when this one returns nothing.
            flxFind.Rows = 1
            dgView.DataSource = Nothing
            ' The first argument is "C" or "D" from gblnCN; an empty document number becomes "%"
            ' so every number matches, and the remaining criteria come from BuildString.
            dtsFind = objMisc.OpenCNDN("" & IIf(gblnCN = True, "C", "D") & "", gStrLOBCode, gStrCompCode, gStrLocCode, _
                      gstrCDReasonType, gblnCNDNRequest, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", BuildString)
            If dtsFind.Tables("OpenCD").Rows.Count > 0 Then
                ' The table style is installed before binding so the grid shows its chosen
                ' columns, order and widths instead of default ones.
                mapDstToTable()
                ' Mono's DataGrid drops the DataMember when DataSource is set, and then shows the
                ' DataSet's "+" node instead of the notes: the DataSource comes first, the binding last.
                dgView.DataSource = dtsFind
                dgView.SetDataBinding(dtsFind, "OpenCD")
                tbCNDN.SelectedTab = tbView

                ' The Print column is added after binding and its values are never set, so it
                ' shows blank through the NullText of its column style.
                dtsFind.Tables(0).Columns.Add("Print", Type.GetType("System.String"))

                ' Table row i goes to flex row i+1 because row 0 is the header, and Rows grows
                ' each pass to fit; three results end with Rows = 4. Column 0 is left unfilled.
                For M_int_Counter = 0 To dtsFind.Tables(0).Rows.Count - 1
                    dtsRowFind = dtsFind.Tables(0).Rows(M_int_Counter)

                    With flxFind
                        .Rows = M_int_Counter + 2
                        .TextMatrix(M_int_Counter + 1, 1) = dtsRowFind.Item("doc_id")
                        .TextMatrix(M_int_Counter + 1, 2) = dtsRowFind.Item("CustomerId")
                        .TextMatrix(M_int_Counter + 1, 3) = dtsRowFind.Item("ACC_NAME")
                        .TextMatrix(M_int_Counter + 1, 4) = dtsRowFind.Item("MISC_REason_name")
                        .TextMatrix(M_int_Counter + 1, 5) = dtsRowFind.Item("DOC_VALUE")
                        ' Approval status is filled only on request forms, matching the extra
                        ' DataGrid column added in mapDstToTable.
                        If gblnCNDNRequest = True Then
                            .TextMatrix(M_int_Counter + 1, 6) = dtsRowFind.Item("APPROVAL_STATUS")
                        End If
                    End With

                    dtsRowFind = Nothing
                Next
            Else
                ' The grids were already emptied above, so only this message reports that nothing
                ' matched.
                txtInformation.Text = "No Records present"
            End If

            dtsFind = Nothing
            objMisc = Nothing

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a SQL filter fragment in which every clause starts with " AND", so it can be appended
    ''' to an existing WHERE clause. The date clause is added only while the date is checked,
    ''' customer and reason only when selected, and sub type always. Single quotes in values are
    ''' doubled so they stay inside the literal, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Public Function BuildString() As String
        Dim objUtility As New Utilities.Utilities
        Dim strString_found As String
        Try
            If dtpDocDate.Checked = True Then
                ' Whatever DateInDBFormat returns is inserted as is, without added quotes around
                ' it.
                strString_found = strString_found & " AND   [SndDocument].[DOC_DATE]= " & objUtility.DateInDBFormat(dtpDocDate.Value.ToShortDateString) & ""
            End If

            If cmbCustomer.SelectedItem IsNot Nothing Then
                strString_found = strString_found & " AND [SndCNDN].[ACC_ID]='" & Replace(cmbCustomer.SelectedItem.col3, "'", "''") & "'"
            End If

            If cmbMiscReason.SelectedItem IsNot Nothing Then
                strString_found = strString_found & " AND [SndCNDN].[MISC_REASON_ID]='" & Replace(cmbMiscReason.SelectedItem.col2, "'", "''") & "'"
            End If

            strString_found = strString_found & " AND [SndDocument].[DOC_SUB_TYPE]='" & Replace(gstrSubTranType, "'", "''") & "'"

            Return strString_found
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Defines the DataGrid layout for the table named "OpenCD"; that mapping name must match the
    ''' table name used in SetDataBinding, or the grid falls back to default columns. Columns appear
    ''' in the order they are added here.
    ''' </summary>
    Public Sub mapDstToTable()
        Dim ts1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn
        ts1.MappingName = "OpenCD"
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "doc_id"
        ' Width 0 keeps doc_id bound to the grid but invisible.
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ACC_NAME"
        TextCol.HeaderText = "CustomerName"
        TextCol.Width = 220
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "MISC_REason_name"
        TextCol.HeaderText = "Reason Name"
        TextCol.Width = 180
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CustomerId"
        TextCol.HeaderText = "Document Number"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DOC_DATE"
        TextCol.HeaderText = "Document Date"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DOC_VALUE"
        TextCol.HeaderText = "Amount "
        TextCol.Alignment = HorizontalAlignment.Right
        ' Format ".00" shows the amount with two decimal places.
        TextCol.Format = ".00"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)
        If gblnCNDNRequest = True Then
            TextCol = New DataGridTextBoxColumn()
            TextCol.MappingName = "APPROVAL_STATUS"
            TextCol.HeaderText = "Approval Status"
            TextCol.Alignment = HorizontalAlignment.Right
            TextCol.Format = ".00"
            ' Added only for request forms and given zero width, so approval status is hidden in
            ' the DataGrid although the flex grid shows it.
            TextCol.Width = 0
            ts1.GridColumnStyles.Add(TextCol)
        End If

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Print"
        TextCol.HeaderText = "Print"
        TextCol.Alignment = HorizontalAlignment.Center
        TextCol.NullText = ""
        TextCol.Width = 50
        ts1.GridColumnStyles.Add(TextCol)

        dgView.CaptionVisible = False
        ' Clearing first matters because the style collection rejects a second style with the same
        ' mapping name, which would throw on every search after the first.
        dgView.TableStyles.Clear()
        dgView.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' A Ctrl+letter press arrives as a control character equal to the letter's key code Xor 64;
    ''' Keys.A is 65, and 65 Xor 64 is 1, the character Ctrl+A produces. Ctrl+A, Ctrl+S and Ctrl+F
    ''' run Add, Save and Find only while their buttons are enabled, while Ctrl+R always clears the
    ''' form.
    ''' </summary>
    Private Sub FrmCNDN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case (Asc(e.KeyChar))
            Case (System.Windows.Forms.Keys.A Xor 64)
                If cmdAdd.Enabled = True Then
                    cmdAdd_Click(sender, e)
                End If


            Case (System.Windows.Forms.Keys.S Xor 64)
                If CmdSave.Enabled = True Then
                    CmdSave_Click(sender, e)
                End If


            Case (System.Windows.Forms.Keys.F Xor 64)
                If cmdFind.Enabled = True Then
                    cmdFind_Click(sender, e)
                End If


            Case (System.Windows.Forms.Keys.R Xor 64)
                CmdCancel_Click(sender, e)
        End Select
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ClearForm()
    End Sub

    ''' <summary>
    ''' AllowNumbersOnly filters the key first; then the parameter decides between
    ''' Numeric_n_Decimals, given an upper limit of 99999999 and two decimal places, and
    ''' DoNotAllowDecimal.
    ''' </summary>
    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        AllowNumbersOnly(e)
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtAmount.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub


End Class

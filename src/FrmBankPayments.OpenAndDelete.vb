Imports BusServices.bsBankReceipt
Imports BusServices.WsBankReceipt
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient



Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting SelectedIndex to -1 raises SelectedIndexChanged when an item was selected, so the
    ''' handler below also runs and empties cmbReceivedFrom along with this picker.
    ''' </summary>
    Private Sub cmbCustcode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbCustcode.KeyDown
        If eventArgs.KeyCode = Keys.Delete Then
            cmbCustcode.Text = ""
            cmbCustcode.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Keeps cmbReceivedFrom in step with the customer code picker: a selection writes its col4
    ''' into cmbReceivedFrom's text, and no selection clears both its text and index. col4 is read
    ''' late-bound, so an item without that member throws; the Catch then reports the error both in
    ''' txtInformation and in a dialog.
    ''' </summary>
    Private Sub cmbCustcode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbCustcode.SelectedIndexChanged

        Try

            If cmbCustcode.SelectedItem Is Nothing Then
                cmbReceivedFrom.Text = ""
                cmbReceivedFrom.SelectedIndex = -1
            Else
                cmbReceivedFrom.Text = cmbCustcode.SelectedItem.col4
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Loads cmbAccountName with accounts for the party chosen in cmbReceivedFrom, storing the
    ''' GetAccounts result in the shared DSGL_CUST dataset. With no selection, or an empty col1, the
    ''' picker is left as it was. Any error is rethrown as an ApplicationException with the form
    ''' type name and the failing method name appended, so the caller has to catch it.
    ''' </summary>
    Private Sub Fill_GL_Cust()
        Dim bsObject As BusServices.bsBankReceipt
        Dim objUtilities As Utilities.Utilities
        ' Both arrays have four slots (indexes 0 to 3). They hold the display column, the id
        ' column, Tax_Base and an empty fourth entry passed to Fill_IBISCombo.
        Dim arrColList(3) As String
        Dim arrColList1(3) As String
        Try
            If cmbReceivedFrom.SelectedItem Is Nothing Then
                Exit Sub
            Else
                If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                    bsObject = New BusServices.bsBankReceipt
                    objUtilities = New Utilities.Utilities
                    ' The setting is compared case-insensitively with "TRUE". When it matches, the
                    ' filter returns the selected account OR any row with acc_type 'G'. Otherwise
                    ' it returns the selected account only when its acc_type is 'D'.
                    If UCase(gstrGLAccountsInReceipts) = "TRUE" Then
                        ' col2 & "" turns a Nothing id into an empty string. Replace doubles each
                        ' apostrophe so the id stays inside the quoted literal; for example, AB'C
                        ' is sent as AB''C.
                        DSGL_CUST = bsObject.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, " and (SndAccounts.acc_id='" & Replace(cmbReceivedFrom.SelectedItem.col2 & "", "'", "''") & "' OR acc_type='G')", "3", "")
                    Else
                        DSGL_CUST = bsObject.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, " and (SndAccounts.acc_id='" & Replace(cmbReceivedFrom.SelectedItem.col2 & "", "'", "''") & "' and acc_type='D')", "3", "")
                    End If

                    ' The two branches differ only in the display column: Acc_name_City when
                    ' gblnCustomerCitywise is set, Acc_name otherwise. The id and Tax_Base columns
                    ' are the same in both.
                    If gblnCustomerCitywise = False Then
                        arrColList(0) = "Acc_name"
                        arrColList(1) = "Acc_ID"
                        arrColList(2) = "Tax_Base"
                        arrColList(3) = ""

                        objUtilities.Fill_IBISCombo(cmbAccountName, DSGL_CUST, arrColList)

                    Else
                        arrColList1(0) = "Acc_name_City"
                        arrColList1(1) = "Acc_ID"
                        arrColList1(2) = "Tax_Base"
                        arrColList1(3) = ""

                        objUtilities.Fill_IBISCombo(cmbAccountName, DSGL_CUST, arrColList1)
                    End If
                    objUtilities = Nothing
                    bsObject = Nothing
                End If
            End If
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Bounces the loaded cheque. The steps run in this order: permission guard, already-cancelled
    ''' check, transaction date message, ValidateForm, loaded-document check, date order check,
    ''' accounting choice, two confirmations, and then Reversal. After a reversal, CmdCancel_Click
    ''' resets the screen. If the user declines the first confirmation, the reversal date controls
    ''' are hidden instead.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        Dim objLogdata As BusServices.WsBankReceipt.LogData
        Dim strResult As String
        Dim mdatecheck As Date
        Dim blnCheqBounceForAccounting As Boolean

        ' The Enabled check matters as well as the permission flag, because FlxBRBPList_DblClick
        ' disables this button for documents that carry a Ref_Id.
        If mblnCanDelete = False Or CmdDelete.Enabled = False Then
            Exit Sub
        End If
        Dim OBusMisc As New BusServices.bsMiscelleanous
        Dim obj As New Utilities.Utilities
        Dim OBusReceipt As New BusServices.bsBankReceipt
        Dim OBusOrder As New BusServices.bsOrderEntry
        Dim objWsbankReceipt As New BusServices.WsBankReceipt.BankReceipt
        Try
            Me.Cursor = Cursors.AppStarting

            ' Matches the text FlxBRBPList_DblClick writes for reversed documents, ignoring case.
            ' When gstrAllRecieptsForSearch is TRUE that handler writes variants such as "This
            ' Blank Cheque is Already Cancelled", which do not match here. In those cases the
            ' disabled button is what stops the bounce.
            If UCase(txtInformation.Text) = UCase("This Cheque is Already Cancelled") Then
                MsgBox("This Cheque is Already Cancelled U Cannot Again Cancelled It.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If


            ' A non-empty result is the validation message and is shown to the user; the handler
            ' then leaves without a reversal.
            strResult = OBusOrder.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, mdatecheck, gStrLOBCode)
            If strResult <> "" Then
                MsgBox(strResult, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Error Message")
                Exit Sub
            End If

            ' If ValidateForm fails, the business objects are released and the handler leaves
            ' without a reversal.
            If ValidateForm() = False Then
                OBusMisc = Nothing : obj = Nothing : OBusReceipt = Nothing : OBusOrder = Nothing
                Exit Sub
            End If

            ' Switches to the details tab first, so the messages below appear over the loaded
            ' document.
            ssTabMain.SelectedTab = ssTabDetails

            ' Tag holds the DocumentID set by a double-click on the list. It is blank when no
            ' document has been loaded.
            If Trim(txtDocumentNumber.Tag) = "" Then
                MsgBox("No Data for Cheque Bounce", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If

            ' Both dates pass through DateInUIFormat and CDate before they are compared, so only a
            ' reversal date strictly earlier than the document date is rejected; an equal date
            ' passes. For example, a document dated the 10th with a bounce on the 9th is refused.
            If CDate(obj.DateInUIFormat(DtpDocReversalDate.Value)) < CDate(obj.DateInUIFormat(DtpDocumentDate.Value)) Then
                MsgBox("Cheque Bounce Date should not be less than DocumentDate.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                If DtpDocReversalDate.Visible = True Then DtpDocReversalDate.Focus()
                Exit Sub
            End If
            ' Yes means a bounce with accounting entries and No means one without. The choice
            ' travels to Reversal in blnCheqBounceForAcc on the service object.
            If MsgBox("Cheque Bounce For Accounting / Non Accounting : Click Yes For Accounting and No For Non-Accounting", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                blnCheqBounceForAccounting = True
            Else
                blnCheqBounceForAccounting = False
            End If
            ' Two confirmations are needed. Declining the second leaves the screen untouched,
            ' while declining the first hides the reversal date controls (Else branch).
            If MsgBox("Cheque Amount will be Bounced", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then

                If MsgBox("Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then

                    ' Delete_XmlFile is also called in FlxBRBPList_DblClick just before that
                    ' handler writes the cheque XML under gstrFilePath_IbisParameter.
                    Delete_XmlFile()

                    ' setBsProperties replaces the BankReceipt instance created above. The
                    ' accounting flag is set after that call so the flag is not overwritten.
                    objWsbankReceipt = setBsProperties()
                    objWsbankReceipt.blnCheqBounceForAcc = blnCheqBounceForAccounting
                    objLogdata = setLoginProperties()
                    ' Reversal takes the document id from Tag, the reversal date, gstrBankRP, the
                    ' currency and the exchange rate. An empty result means success; any other
                    ' text is shown as the message.
                    strResult = OBusReceipt.Reversal(txtDocumentNumber.Tag, DtpDocReversalDate.Value, gstrBankRP, objWsbankReceipt, objLogdata, gstrCurrency, gstrExchangeRate, "", gstrUserID)
                    If strResult = "" Then
                        MsgBox("Bank Payment No : " & txtDocumentNumber.Text & " Deleted.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Else
                        MsgBox(strResult, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    End If
                    ' Reuses the Cancel handler to reset the form whether the reversal succeeded
                    ' or returned a message.
                    CmdCancel_Click(eventSender, eventArgs)
                End If
            Else
                ' On declining, the reversal date is reset to the login date and hidden, and the
                ' document date is editable again.
                lblChequeReversal.Visible = False
                DtpDocReversalDate.Value = gStrLoginDate
                DtpDocReversalDate.Visible = False
                DtpDocumentDate.Enabled = True
            End If
            OBusMisc = Nothing : obj = Nothing : OBusReceipt = Nothing : OBusOrder = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked list row into the header fields. It then decides from Ref_Id
    ''' whether the document is already reversed, fetches its ledger lines with GetBRBPData and
    ''' fills FlxBRBP, and finally enables editing. Row 0 is the header, so Rows = 1 means there is
    ''' nothing to load.
    ''' </summary>
    Private Sub FlxBRBPList_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlxBRBPList.DblClick
        Dim objParameter As BusServices.bsBankReceipt
        Dim objDataset, ObjDs_Chq As DataSet
        ' mCanDelete is never changed here, so the delete and edit buttons depend only on
        ' mblnCanDelete and mblnCanEdit.
        Dim mCanDelete As Boolean = True
        Dim dtResult As DateTime

        Try
            If FlxBRBPList.Rows = 1 Then Exit Sub

            objParameter = New BusServices.bsBankReceipt
            objDataset = New DataSet
            ObjDs_Chq = New DataSet

            Me.Cursor = Cursors.AppStarting

            If FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentID) <> "" Then
                Delete_XmlFile()
                ' FindString returns the first item starting with the list text, ignoring case, or
                ' -1 when none does. If cmbReceivedFrom finds no match, SelectedItem is Nothing,
                ' the col2 read in GetBRBPData's call throws, and the Catch reports it.
                cmbAccount.SelectedIndex = -1
                cmbReceivedFrom.SelectedIndex = -1
                ' Tag keeps the internal DocumentID used by CmdDelete_Click and GetBRBPData, while
                ' Text shows the visible document number.
                txtDocumentNumber.Tag = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentID)
                txtDocumentNumber.Text = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentNo)
                DtpDocumentDate.Checked = True
                ' Grid cells are text, so the assignment converts them to Date using the current
                ' culture. A cell that cannot be parsed throws into the Catch.
                DtpDocumentDate.Value = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentDate)
                cmbAccount.SelectedIndex = cmbAccount.FindString(FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.SourceBookName))
                cmbReceivedFrom.SelectedIndex = cmbReceivedFrom.FindString(FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.ReceivedFrom))
                txtChequeNo.Text = Trim(FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.ChequeNo))
                DtpChequeDate.Checked = True
                DtpChequeDate.Value = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.ChequeDate)
                txtDocumentAmount.Text = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentAmount)
                txtTotalAmount.Text = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.DocumentAmount)
                txtRemarks.Text = FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Remarks)

                ' A non-empty Ref_Id marks a document that is already reversed. The screen shows
                ' its reversal date from GetChequeReversalDate, writes the cancelled message in
                ' red and disables CmdDelete.
                If FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Ref_Id) <> "" Then
                    lblChequeReversal.Visible = True
                    DtpDocReversalDate.Visible = True
                    DtpDocReversalDate.Enabled = True
                    dtResult = objParameter.GetChequeReversalDate(FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Ref_Id))
                    DtpDocReversalDate.Value = dtResult

                    txtInformation.Text = "This Cheque is Already Cancelled"

                    ' With gstrAllRecieptsForSearch TRUE, the Type code C, B, P or D picks a more
                    ' specific message. Any other code keeps the generic text.
                    If UCase(gstrAllRecieptsForSearch) = "TRUE" Then
                        If FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "C" Then
                            txtInformation.Text = "This Proper Cheque is Already Cancelled"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "B" Then
                            txtInformation.Text = "This Blank Cheque is Already Cancelled"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "P" Then
                            txtInformation.Text = "This Post Dated Cheque is Already Cancelled"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "D" Then
                            txtInformation.Text = "This DD is Already Cancelled"
                        End If
                    End If

                    CmdDelete.Enabled = False

                    txtInformation.ForeColor = Color.Red
                Else

                    lblChequeReversal.Visible = False
                    DtpDocReversalDate.Visible = False
                    DtpDocReversalDate.Enabled = False
                    txtInformation.Text = ""
                    ' For a document that is not reversed, txtInformation starts empty and
                    ' receives the type name with a leading space; for example, Type "P" gives "
                    ' Post Dated Cheque".
                    If UCase(gstrAllRecieptsForSearch) = "TRUE" Then
                        If FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "C" Then
                            txtInformation.Text = txtInformation.Text & " Proper Cheque"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "B" Then
                            txtInformation.Text = txtInformation.Text & " Blank Cheque"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "P" Then
                            txtInformation.Text = txtInformation.Text & " Post Dated Cheque"
                        ElseIf FlxBRBPList.TextMatrix(FlxBRBPList.Row, EnumTransferList.Type) = "D" Then
                            txtInformation.Text = txtInformation.Text & " Demand Draft"
                        End If
                    End If

                    ' Re-enables the bounce button and presets the reversal date to the login date
                    ' for a possible bounce.
                    CmdDelete.Enabled = mCanDelete And mblnCanDelete
                    DtpDocReversalDate.Value = gStrLoginDate

                End If

                ' Keeps only the header row before the ledger lines are appended.
                FlxBRBP.Rows = 1
                ' GetBRBPData returns the ledger lines and also fills ObjDs_Chq, which is saved as
                ' XML named from col2 and the trimmed document number. For example, col2 C001 and
                ' document 45 give C001_45.xml.
                objDataset = objParameter.GetBRBPData(txtDocumentNumber.Tag, cmbReceivedFrom.SelectedItem.col2, gStrCompCode, ObjDs_Chq)
                ObjDs_Chq.WriteXml(gstrFilePath_IbisParameter & cmbReceivedFrom.SelectedItem.col2 & "_" & Trim(txtDocumentNumber.Text) & ".xml")

                ' The first pass covers every ledger line whose Seq_Id is not '00'.
                objDataset.Tables(0).DefaultView.RowFilter = "Seq_Id <>'00'"

                blnIsInEnterCell = False
                If objDataset.Tables(0).DefaultView.Count > 0 Then

                    ' Each line appends a row: Rows grows by one and Row moves to the new last
                    ' index, so the TextMatrix writes target it.
                    For IntRowNo = 0 To objDataset.Tables(0).DefaultView.Count - 1

                        FlxBRBP.Rows = FlxBRBP.Rows + 1
                        FlxBRBP.Row = FlxBRBP.Rows - 1

                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.lobcode) = objDataset.Tables(0).DefaultView(IntRowNo).Item("Lob_Name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.LOBID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("LOB_ID")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountShortName) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountCode) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_code")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.accountname) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountId) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acC_id")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Description) = ""
                        ' DAMOUNT goes to Amount and CAMOUNT to Deductions. Each is formatted to
                        ' two decimals with commas stripped; for example, 12345.6 becomes
                        ' "12,345.60" and then "12345.60".
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Amount) = Replace((FormatNumber(objDataset.Tables(0).DefaultView(IntRowNo).Item("DAMOUNT"), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)), ",", "")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Deductions) = Replace((FormatNumber(objDataset.Tables(0).DefaultView(IntRowNo).Item("CAMOUNT"), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)), ",", "")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.FCurrencyAmount) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.FCurrencyDeductions) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.InvNo) = ""
                        ' Every loaded row carries the fixed "ARAP" text. TranTransactID and
                        ' TranSeqID keep the document and sequence ids of the source ledger line.
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Arap) = "ARAP"
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.TranTransactID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("dOC_ID")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.TranSeqID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("SEQ_ID")
                    Next

                End If

                ' Cleared so these pickers stay empty when the second filter finds no rows.
                cmbAccountName.Text = ""
                CmbLob.Text = ""

                ' The second pass appends the rows whose Acc_id equals this literal. Each
                ' iteration overwrites cmbAccountName and CmbLob, so the last matching row's name
                ' and LOB remain.
                objDataset.Tables(0).DefaultView.RowFilter = "Acc_id ='GG00000015'"
                If objDataset.Tables(0).DefaultView.Count > 0 Then
                    For IntRowNo = 0 To objDataset.Tables(0).DefaultView.Count - 1

                        FlxBRBP.Rows = FlxBRBP.Rows + 1
                        FlxBRBP.Row = FlxBRBP.Rows - 1

                        cmbAccountName.Text = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_name")
                        CmbLob.Text = objDataset.Tables(0).DefaultView(IntRowNo).Item("Lob_Name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.lobcode) = objDataset.Tables(0).DefaultView(IntRowNo).Item("Lob_Name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.LOBID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("LOB_ID")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountShortName) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountCode) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_code")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.accountname) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acc_name")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.AccountId) = objDataset.Tables(0).DefaultView(IntRowNo).Item("acC_id")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Description) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Amount) = Replace((FormatNumber(objDataset.Tables(0).DefaultView(IntRowNo).Item("DAMOUNT"), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)), ",", "")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Deductions) = Replace((FormatNumber(objDataset.Tables(0).DefaultView(IntRowNo).Item("CAMOUNT"), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)), ",", "")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.FCurrencyAmount) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.FCurrencyDeductions) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.InvNo) = ""
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.Arap) = "ARAP"
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.TranTransactID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("dOC_ID")
                        FlxBRBP.TextMatrix(FlxBRBP.Row, EnumGridColumns.TranSeqID) = objDataset.Tables(0).DefaultView(IntRowNo).Item("SEQ_ID")

                    Next
                End If

                ' Releases the business object and datasets once the grid holds the data.
                objDataset = Nothing
                objParameter = Nothing
                ObjDs_Chq = Nothing
                ssTabMain.SelectedTab = ssTabDetails

                ' Unlocks the header and footer groups. Edit depends on mblnCanEdit, since
                ' mCanDelete stays True.
                GrpMain.Enabled = True : GrpFooter.Enabled = True

                CmdEdit.Enabled = mCanDelete And mblnCanEdit

                ' Hides every in-cell editor, then repositions cmdArap on the grid with the two
                ' align helpers before showing it again.
                CmbLob.Visible = False : cmbAccountName.Visible = False : txtAmount.Visible = False : txtDeductions.Visible = False : cmdArap.Visible = False
                VerticallyAlignControlOnGrid(FlxBRBP, EnumGridColumns.ArapButton, cmdArap)
                HorizontallyAlignControlOnGrid(cmdArap, FlxBRBP)
                cmdArap.Visible = True
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Column indexes of the FlxBRBP ledger grid. FirstCol is never written by the loaders above,
    ''' and LastColumn follows TranSeqID as the final value.
    ''' </summary>
    Private Enum EnumGridColumns As Integer
        FirstCol = 0
        lobcode = 1
        LOBID = 2
        AccountShortName = 3
        AccountCode = 4
        accountname = 5
        AccountId = 6
        Description = 7
        Amount = 8
        Deductions = 9
        FCurrencyAmount = 10
        FCurrencyDeductions = 11
        InvNo = 12
        Arap = 13
        ArapButton = 14
        TranTransactID = 15
        TranSeqID = 16
        LastColumn = 17
    End Enum

    ''' <summary>
    ''' Column indexes of the FlxBRBPList document list, starting at 1. Only part of these columns,
    ''' such as Ref_Id and Type, are read when a row is double-clicked.
    ''' </summary>
    Private Enum EnumTransferList As Integer
        DocumentNo = 1
        DocumentType = 2
        DocumentID = 3
        DocumentDate = 4
        SourceBookID = 5
        SourceBookName = 6
        ReceivedFrom = 7
        ChequeNo = 8
        ChequeDate = 9
        BankName = 10
        BranchName = 11
        DocumentAmount = 12
        Duedate = 13
        ReconciliationDate = 14
        CurrencyID = 15
        ExchangeRateValue = 16
        Remarks = 17
        AbsolutePosition = 18
        PayInslipId = 19
        AdvRefNo = 20
        AdvRefDate = 21
        Ref_Id = 22
        PayInSlipName = 23
        PayinSlipNo = 24
        PayinSlipDate = 25
        Type = 26
        ListLastColumn = 27
    End Enum

End Class

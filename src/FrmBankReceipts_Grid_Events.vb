Imports BusServices
Imports Utilities.Utilities
Imports System.Data.SqlClient
Imports System.Windows.Forms.Form
Imports System.String

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

#Region "            Local Variables              "


#End Region

#Region "              Public Variables            "


#End Region

#Region "cmdAdd_Click"
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim dtOpenDate As Date
        Dim strValStr As String


        Dim bsdoc As bsOrderEntry
        Dim objUtil As Utilities.Utilities
        ' Checks both the permission and the button state, so the Ctrl+A shortcut cannot start an
        ' add while the button is disabled.
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ' Entries are refused outright for the head office location code, before any state
            ' changes.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting
            bsdoc = New bsOrderEntry
            objUtil = New Utilities.Utilities
            DtpDocumentDate.Checked = True
            ' Users not in the override list get the posting date validated and locked to the
            ' login date; for listed users strValStr stays Nothing, which VB's string <> treats as
            ' equal to "", so the check below passes.
            If gstrEnableDocDateForUsers.Contains("," & gstrUserId & ",") = False Then
                strValStr = bsdoc.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtOpenDate, gStrLOBCode)
                DtpDocumentDate.Enabled = False
                DtpDocumentDate.Value = gStrLoginDate
            End If
            If strValStr <> "" Then
                ' The returned message is shown followed by dtOpenDate in UI format; a non-empty
                ' message stops the add before AddState clears the form, so the previous screen
                ' stays as it was.
                MsgBox(strValStr & "" & objUtil.DateInUIFormat(dtOpenDate), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Error Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            _StrMode = "ADD"
            bsdoc = Nothing
            objUtil = Nothing
            ' AddState runs ClearForm, which re-enables the document date and resets it to the
            ' login date, so every Enabled setting for the date must come after this call to take
            ' effect.
            AddState()
            txtInformation.Text = "Adding New Bank Receipt"
            blnIsInEnterCell = True
            sstabMain.SelectedTab = sstabDetails
            Me.Cursor = Cursors.AppStarting

            ' Column 12 of the entry grid is widened only for bank receipts when attach/adjust is
            ' on.
            If gblnAttachorAdjust = True Then
                If gstrBankRP = "BR" Then
                    flxBRBP.ColWidth(12) = 1100
                End If
            End If

            VerticallyAlignAllControlsonGrid()

            DtpChequeDate.Value = gStrLoginDate
            DtpDocReversalDate.Value = gStrLoginDate
            DtpDocReversalDate.Visible = False
            lblChequeReversal.Visible = False
            txtDocumentAmount.Enabled = False
            ' The later assignments decide whether the document date ends up editable: locked here
            ' for system numbering, unlocked in the Else branch, and possibly unlocked again for
            ' receipts further down.
            If gBlnSystemDocDate = "True" Then
                txtDocumentNumber.Text = "<New>"
                txtDocumentNumber.ReadOnly = True
                txtDocumentNumber.TabStop = False
                DtpDocumentDate.Enabled = False
                ' Several Focus calls run in sequence; the last one that succeeds wins, and the
                ' pay-in slip box is focused again near the end.
                If cmbAccount.Visible = True And cmbAccount.Enabled = True Then
                    cmbAccount.Focus()
                End If
                If gblnPayinSlipSyatemGenerated = False And (gstrBankRP = "BR") Then
                    If txtPayinslipNo.Visible = True Then
                        txtPayinslipNo.Focus()
                    End If

                End If
            Else
                txtDocumentNumber.ReadOnly = False
                txtDocumentNumber.TabStop = True
                txtDocumentNumber.BackColor = Color.Bisque

                If (txtDocumentNumber.Visible = True) And (txtDocumentNumber.Enabled = True) Then
                    txtDocumentNumber.Focus()
                End If
                DtpDocumentDate.Enabled = True
            End If
            txtDocumentAmount.Enabled = True
            txtDocumentAmount.BackColor = Color.Bisque

            ' Blank cheques lock the cheque number, bank, branch and pay-in slip fields;
            ' post-dated and in-transit cheques also lock the total and cheque date. These values
            ' are filled from a cheque chosen through the cheque list.
            If gstrBC_PC_DD = "B" Then
                txtChequeNo.Enabled = False
                cmbDrawnOnBank.Enabled = False
                cmbBranchName.Enabled = False
                cmbPayInSlip.Enabled = False
            End If
            If gstrBC_PC_DD = "P" Or gstrBC_PC_DD = "T" Then
                txtChequeNo.Enabled = False
                txtTotalAmount.Enabled = False
                DtpChequeDate.Enabled = False
                cmbDrawnOnBank.Enabled = False
                cmbBranchName.Enabled = False
                cmbPayInSlip.Enabled = False
            End If

            If gblnPayinSlipSyatemGenerated = False And (gstrBankRP = "BR") Then
                txtPayinslipNo.Visible = True
                lblSlipNo.Visible = True
            Else
                txtPayinslipNo.Visible = False
                lblSlipNo.Visible = False
            End If
            ' When an item is selected, the pay-in slip list is reset to its first entry.
            If cmbPayInSlip.SelectedItem IsNot Nothing Then cmbPayInSlip.SelectedIndex = 0

            ' This is the last assignment in the method, so the document amount is disabled in add
            ' mode even though it was enabled and coloured above.
            txtDocumentAmount.Enabled = False

            If UCase(gstrPayinSlipNoAutoGenerated) = "TRUE" Then
                txtPayinslipNo.ReadOnly = True
                txtPayinslipNo.Text = "<new>"
                DtpPayinSlipDate.Checked = False
            Else
                txtPayinslipNo.ReadOnly = False
                txtPayinslipNo.Text = ""
            End If
            If Me.gstrBankRP = "BR" Then
                ' Bank receipts unlock the date when the global setting is "TRUE" and the user can
                ' edit, or when the user is in the override list, even if it was locked above.
                If (gstrEditReceiptsDocDate = "TRUE" And mblnCanEdit = True) Or gstrEnableDocDateForUsers.Contains("," & gstrUserId & ",") = True Then
                    DtpDocumentDate.Enabled = True
                End If
            End If

            ' The final focus goes to the pay-in slip number; if that box is hidden, focus stays
            ' where an earlier call put it.
            txtPayinslipNo.Focus()
            flxBRBP.Enabled = True
            Me.Cursor = Cursors.Default


        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "cmdCancel_Click"
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim blnShow As Boolean = True
        Try
            Me.Cursor = Cursors.AppStarting

            ' Clearing the mode turns the cheque lookup into a no-op until Add is pressed again.
            _StrMode = ""
            flxBRBP.Enabled = False
            ' Only Add, Find, Print and Cancel are left available, each Add, Find and Print
            ' limited by its permission flag.
            CmdAdd.Enabled = blnShow And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = blnShow And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            CmdPrint.Enabled = mblnCanPrint
            DtpDocReversalDate.Visible = False
            lblChequeReversal.Visible = False
            ' Grid entry fields are cleared before the full form reset, which also deletes the XML
            ' file and empties both grids.
            ClearGrdControl()
            ClearForm()
            Set_ControlVisible(False)
            sstabMain.SelectedTab = sstabDetails
            DtpChequeDate.Checked = False
            DtpDocReversalDate.Checked = False
            DtpDocumentDate.Checked = False
            DtpPayinSlipDate.Checked = False
            txtChequeNo.Enabled = True
            Me.Cursor = Cursors.Default
            ' Zeroing these stops a previous adjustment's discount and final amount from being
            ' read for the next receipt.
            FrmArap.mdblCashDiscount = 0
            FrmArap.mdblFinalARAPAmount = 0
            DtpChequeDate.Enabled = True
            LblChqClearingDt.Visible = False
            DtpChqClearingDate.Visible = False
            DtpChqClearingDate.Checked = False

            grpReverseCheque.Visible = False


        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "ClearGrid Controls"
    ''' <summary>
    ''' Empties the grid's entry controls: line of business, account name, deductions, amount and
    ''' invoice number. The account selection is cleared through both Text and SelectedIndex.
    ''' </summary>
    Private Sub ClearGrdControl()

        CmbLob.Text = ""
        cmbAccountName.Text = ""
        cmbAccountName.SelectedIndex = -1
        txtDeductions.Text = ""
        txtAmount.Text = ""
        txtInvno.Text = ""

    End Sub
#End Region

#Region "ClearForm"
    ''' <summary>
    ''' Resets the whole form to its empty default and deletes the XML file first. Used by AddState,
    ''' so it runs at the start of every add and also on cancel.
    ''' </summary>
    Private Sub ClearForm()
        Try
            Delete_XmlFile()
            txtInformation.Text = ""
            txtDocumentNumber.Text = ""
            txtAmount.Text = ""
            txtChequeNo.Text = ""
            txtInformation.Text = ""
            txtPayinslipNo.Text = ""
            txtRemarks.Text = ""
            txtTotalAmount.Text = ""
            txtRemarks.Text = ""

            txtDocumentAmount.Text = ""
            txtDocumentAmount.Enabled = True
            txtDocumentNumber.ReadOnly = False
            txtDocumentNumber.Enabled = True

            cmbAccount.Text = ""
            cmbAccount.SelectedIndex = -1
            cmbBranchName.Text = ""
            cmbDrawnOnBank.Text = ""
            cmbPayInSlip.Text = ""
            cmbReceivedFrom.Text = ""
            cmbReceivedFrom.SelectedIndex = -1
            GrpMain.Enabled = True

            DtpDocumentDate.Enabled = True

            ' All date pickers return to the login date; their Checked flags are left alone, so
            ' callers set those separately.
            DtpChequeDate.Value = gStrLoginDate
            DtpDocReversalDate.Value = gStrLoginDate
            DtpDocumentDate.Value = gStrLoginDate
            DtpChequeDate.Value = gStrLoginDate
            DtpPayinSlipDate.Value = gStrLoginDate
            DtReverseDate.Value = gStrLoginDate

            cmbAccount.Text = ""
            ' Setting Rows to 1 truncates both grids to their first row, dropping every entered or
            ' listed line.
            flxBRBP.Rows = 1

            flxBRBPList.Rows = 1

            GrpFooter.Enabled = True
            GrpBlankCheques.Visible = False

            txtExchangeRate.Visible = False
            LblExchangeRate.Visible = False
            txtDocumentAmount.Enabled = True

            CmdEdit.Enabled = False
            cmdArap.Visible = False

            txtBranchName.Text = ""
            txtDrawnonBank.Text = ""
            cmbDrawnOnBank.Enabled = True
            cmbBranchName.Enabled = True
            ' Bank and branch lists are emptied, not just cleared of text, so they must be
            ' reloaded before they can be used again.
            cmbDrawnOnBank.Items.Clear()
            cmbBranchName.Items.Clear()

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

#Region "AddState"
    ''' <summary>
    ''' Switches the buttons to entry mode (only Save, if permitted, and Cancel stay active), then
    ''' clears the form. Errors are rethrown for CmdAdd_Click to report.
    ''' </summary>
    Private Sub AddState()
        Dim blnShow As Boolean = True
        Try

            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = blnShow And mblnCanSave
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            txtDocumentAmount.Enabled = False
            flxBRBPList.Rows = 1
            ClearForm()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

#Region "FrmBankreceipts_KeyPress"
    ''' <summary>
    ''' Maps control keys to the toolbar actions: Ctrl+A add, Ctrl+E edit, Ctrl+S save, Ctrl+D
    ''' delete, Ctrl+F find and Ctrl+R cancel. The handlers are called directly, so each one's own
    ''' guards decide whether anything happens.
    ''' </summary>
    Private Sub FrmBankReceipts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

#End Region

#Region "Form Closed"
    Private Sub FrmBankReceipts_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing the form removes the XML file, the same cleanup that ClearForm performs.
        Delete_XmlFile()
    End Sub
#End Region

#Region "BlankCheques_click"

    ''' <summary>
    ''' Loads the selected customer's cheques of the current type into a list that overlays the
    ''' entry grid. It works only in add mode with a customer whose col1 is not empty, and passes
    ''' that customer's col2 as the lookup key.
    ''' </summary>
    Private Sub cmdBlankCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlankCheques.Click
        Me.Cursor = Cursors.AppStarting

        Try
            If _StrMode = "ADD" Then
                Dim ds As DataSet
                Dim bsBR As BusServices.bsBankReceipt
                bsBR = New BusServices.bsBankReceipt
                ds = New DataSet

                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    If cmbReceivedFrom.SelectedItem.col1 <> "" Then

                        If gstrBC_PC_DD = "B" Then
                            ' A Nothing dataset or an empty first table shows a message, returns
                            ' focus to the customer box and exits without opening the cheque list.
                            ds = bsBR.GetData(cmbReceivedFrom.SelectedItem.col2, gstrBankRP, gstrBC_PC_DD, gStrLocCode, gStrCompCode, gStrLoginDate)
                            If Not ds Is Nothing Then
                                If ds.Tables(0).Rows.Count > 0 Then
                                    PopulateListView(ds)
                                Else
                                    MsgBox("No Blank Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                    If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                        cmbReceivedFrom.Focus()
                                    End If
                                    bsBR = Nothing
                                    ds = Nothing
                                    Exit Sub
                                End If
                                PopulateListView(ds)
                            Else
                                MsgBox("No Blank Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                    cmbReceivedFrom.Focus()
                                End If
                                bsBR = Nothing
                                ds = Nothing
                                Exit Sub
                            End If
                            ' While the list is shown, the tabs and Save are disabled, so the user
                            ' must deal with the cheque list first; the group box sits 20 units
                            ' below the grid's top.
                            sstabMain.Enabled = False
                            GrpBlankCheques.Top = flxBRBP.Top + 20
                            GrpBlankCheques.Visible = True
                            CmdSave.Enabled = False
                            lstBlankCheques.Focus()
                        ElseIf gstrBC_PC_DD = "P" Then
                            ds = bsBR.GetData(cmbReceivedFrom.SelectedItem.col2, gstrBankRP, gstrBC_PC_DD, gStrLocCode, gStrCompCode, gStrLoginDate)
                            If Not ds Is Nothing Then
                                If ds.Tables(0).Rows.Count > 0 Then
                                    PopulateListView(ds)
                                Else
                                    MsgBox("No Post Dated Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                    If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                        cmbReceivedFrom.Focus()
                                    End If
                                    bsBR = Nothing
                                    ds = Nothing
                                    Exit Sub
                                End If
                            Else
                                MsgBox("No Post Dated Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                    cmbReceivedFrom.Focus()
                                End If
                                bsBR = Nothing
                                ds = Nothing
                                Exit Sub
                            End If
                            sstabMain.Enabled = False
                            GrpBlankCheques.Left = sstabMain.Left
                            GrpBlankCheques.Top = flxBRBP.Top + 20
                            GrpBlankCheques.Visible = True
                            CmdSave.Enabled = False
                            lstBlankCheques.Focus()
                        ElseIf gstrBC_PC_DD = "T" Then
                            ds = bsBR.GetData(cmbReceivedFrom.SelectedItem.col2, gstrBankRP, gstrBC_PC_DD, gStrLocCode, gStrCompCode, gStrLoginDate)
                            If Not ds Is Nothing Then
                                If ds.Tables(0).Rows.Count > 0 Then
                                    PopulateListView(ds)
                                Else
                                    MsgBox("No Intransit Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                    If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                        cmbReceivedFrom.Focus()
                                    End If
                                    bsBR = Nothing
                                    ds = Nothing
                                    Exit Sub
                                End If
                            Else
                                MsgBox("No Intransit Cheques For Selected Customer Available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                If cmbReceivedFrom.Visible = True And cmbReceivedFrom.Enabled = True Then
                                    cmbReceivedFrom.Focus()
                                End If
                                bsBR = Nothing
                                ds = Nothing
                                Exit Sub
                            End If
                            sstabMain.Enabled = False
                            GrpBlankCheques.Left = sstabMain.Left
                            GrpBlankCheques.Top = flxBRBP.Top + 20
                            GrpBlankCheques.Visible = True
                            CmdSave.Enabled = False
                            lstBlankCheques.Focus()
                        End If
                    End If

                End If
                bsBR = Nothing
                ds = Nothing
            End If
        Catch ex As Exception
            ' Lookup errors are shown in a dialog only; the status box is not updated here.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Reached after the lookup finishes or after a caught error, and puts the cursor back to
        ' the default.
        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class

Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Data
Imports System
Imports BusServices.WsBankReceipt


Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes for the flxBRBP grid, counted from zero (FirstCol = 0, lobcode = 1, up to
    ''' LastColumn = 17). They are passed as the column argument to get_TextMatrix and
    ''' set_TextMatrix, and VerticallyAlignControlOnGrid stores them in each overlay editor's Tag.
    ''' Inserting or reordering a member shifts which grid column every editor reads and writes.
    ''' </summary>
    Private Enum EnumGridColumns
        FirstCol
        lobcode
        LOBID
        AccountShortName
        AccountCode
        accountname
        AccountId
        Description
        Amount
        Deductions
        FCurrencyAmount
        FCurrencyDeductions
        InvNo
        Arap
        ArapButton
        TranTransactID
        TranSeqID
        LastColumn
    End Enum

    ''' <summary>
    ''' Copies the chosen account into the current grid row only while _StrMode is "ADD", "EDIT" or "UPDATE".
    ''' COL3 goes to AccountShortName, COL2 to AccountId and COL1 to AccountCode, read late-bound
    ''' under Option Strict Off. With no selection, the three cells are blanked and the combo is
    ''' reset so the row and the editor agree.
    ''' </summary>
    Private Sub cmbAccountName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAccountName.SelectedIndexChanged
        Try
            If _StrMode = "ADD" Or _StrMode = "EDIT" Or _StrMode = "UPDATE" Then
                If cmbAccountName.SelectedItem IsNot Nothing Then
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountShortName, CStr(CType(cmbAccountName.SelectedItem, Object).COL3))
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountId, CStr(CType(cmbAccountName.SelectedItem, Object).COL2))
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountCode, CStr(CType(cmbAccountName.SelectedItem, Object).COL1))
                Else
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountShortName, "")
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountId, "")
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountCode, "")
                    cmbAccountName.SelectedIndex = -1
                End If
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen line of business into the current row, but only when the row's lobcode
    ''' cell differs from the item's COL1, so that re-selecting leaves the row alone. It then
    ''' defaults the row's account to the party selected in cmbReceivedFrom, again only when the
    ''' accountname cell differs from that party's COL3.
    ''' </summary>
    Private Sub CmbLob_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbLob.SelectedIndexChanged
        Try
            If CmbLob.SelectedItem IsNot Nothing Then
                If flxBRBP.get_TextMatrix(flxBRBP.Row, EnumGridColumns.lobcode) <> CStr(CType(CmbLob.SelectedItem, Object).COL1) Then
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.LOBID, CStr(CType(CmbLob.SelectedItem, Object).COL2))
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.lobcode, CStr(CType(CmbLob.SelectedItem, Object).COL1))
                    ' Marks the row with the "ARAP" text whenever its line of business is
                    ' rewritten.
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.Arap, "ARAP")
                End If
            End If
            If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                If flxBRBP.get_TextMatrix(flxBRBP.Row, EnumGridColumns.accountname) <> CStr(CType(cmbReceivedFrom.SelectedItem, Object).COL3) Then
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountShortName, CStr(CType(cmbReceivedFrom.SelectedItem, Object).COL3))
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountId, CStr(CType(cmbReceivedFrom.SelectedItem, Object).COL2))
                    flxBRBP.set_TextMatrix(flxBRBP.Row, EnumGridColumns.AccountCode, CStr(CType(cmbReceivedFrom.SelectedItem, Object).COL1))
                    ' Setting the text can also select a matching item in cmbAccountName, which
                    ' raises its SelectedIndexChanged and rewrites the same three account cells.
                    cmbAccountName.Text = cmbReceivedFrom.Text
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTotalAmount_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTotalAmount.Validated
        ' Leaving the total-amount box re-runs the grid's cell-entry handler with this box as the
        ' sender.
        flxBRBP_EnterCell(eventSender, eventArgs)
    End Sub

    Private Sub txtPayinslipNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPayinslipNo.KeyPress
    End Sub

    ''' <summary>
    ''' Pressing Enter in the pay-in slip number moves focus straight to cmbAccount.
    ''' </summary>
    Private Sub txtPayinslipNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPayinslipNo.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            cmbAccount.Focus()
        End If
    End Sub


    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPrint.Click
        Dim objutil As Utilities.Utilities
        Dim strFile As String

        ' Stops when the user lacks print rights or the button is disabled, so calling the handler
        ' directly cannot get past either guard.
        If mblnCanPrint = False Or CmdPrint.Enabled = False Then Exit Sub

        Try
            objutil = New Utilities.Utilities
            strFile = ""

            Cursor = System.Windows.Forms.Cursors.AppStarting

            ' Exports the grid on the tab being viewed: the detail lines (flxBRBP) on the details
            ' tab, otherwise the receipt list (flxBRBPList). The title names the current document
            ' number in both cases.
            If sstabMain.SelectedTab.Name = sstabDetails.Name Then

                strFile = objutil.CreateExcelFile(flxBRBP, _
                                        gstrFilePath_IbisParameter, _
                                        MyBase.Text & Trim(txtDocumentNumber.Text), _
                                        "Bank Receipt Details : Bank Receipt No : - " & Trim(txtDocumentNumber.Text), _
                                        gstrISCompanyName)

            Else
                strFile = objutil.CreateExcelFile(flxBRBPList, _
                                       gstrFilePath_IbisParameter, _
                                       MyBase.Text & Trim(txtDocumentNumber.Text), _
                                       "Bank Receipt Details : Bank Receipt No : - " & Trim(txtDocumentNumber.Text), _
                                       gstrISCompanyName)
            End If
            ' Any non-empty string returned by CreateExcelFile is shown to the user.
            If strFile <> "" Then
                MsgBox(strFile, MsgBoxStyle.Critical, "Message")
            End If
            objutil = Nothing
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        ' blnchk is never changed, so Save's enabled state depends only on mblnCanSave.
        Dim blnchk As Boolean = True
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        Try
            Cursor = System.Windows.Forms.Cursors.AppStarting
            ' Switches to "UPDATE" mode and disables Add, Edit, Delete and Find, so only Save or
            ' Cancel can end the edit. It also unlocks the grid for changes.
            _StrMode = "UPDATE"
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = blnchk And mblnCanSave
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            flxBRBP.Enabled = True
            blnIsInEnterCell = True
            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub CmdDosPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDosPrint.Click
        ' Asks for confirmation before sending the detail grid to the text printer.
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            Dim objutil As Utilities.Utilities
            Dim strFile As String

            Try
                objutil = New Utilities.Utilities
                strFile = ""
                Cursor = System.Windows.Forms.Cursors.AppStarting


                ' The report header carries the document number and the document date as the date
                ' picker turns it into text.
                Dim strAdd As String = "Bank Recipts Details For : Doc No : - " & Trim(txtDocumentNumber.Text) & " Doc Date : " & DtpDocumentDate.Value & "."
                strFile = objutil.PrintReport(flxBRBP, strAdd, "", gstrLOBName, gstrLocationName, "", "", gstrISCompanyName, 66, gstrFilePath_IbisParameter)

                If strFile <> "" Then
                    MsgBox(strFile, MsgBoxStyle.Critical, "Message")
                End If
                objutil = Nothing
                Cursor = System.Windows.Forms.Cursors.Default

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The bank and branch combos are kept on the same index, so both lists must hold their items
    ''' in matching order. Setting the other combo's index fires its handler, which sets this one
    ''' back to the index it already has, so no further event fires and the exchange stops.
    ''' </summary>
    Private Sub cmbDrawnOnBank_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDrawnOnBank.SelectedIndexChanged
        If cmbDrawnOnBank.SelectedItem IsNot Nothing Then
            txtDrawnonBank.Text = cmbDrawnOnBank.Text
            cmbBranchName.SelectedIndex = cmbDrawnOnBank.SelectedIndex
        Else
            txtDrawnonBank.Text = ""
        End If
    End Sub

    Private Sub cmbBranchName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBranchName.SelectedIndexChanged
        If cmbBranchName.SelectedItem IsNot Nothing Then
            txtBranchName.Text = cmbBranchName.Text
            cmbDrawnOnBank.SelectedIndex = cmbBranchName.SelectedIndex
        Else
            txtBranchName.Text = ""
        End If
    End Sub

    Private Sub DtpChequeDate_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DtpChequeDate.ValueChanged
    End Sub

    Private Sub cmbCustCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbCustCode.KeyDown
        Try
            ' Delete clears the customer code, and that fires cmbCustCode_SelectedIndexChanged,
            ' which in turn clears cmbReceivedFrom.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then 'Allow Delete
                cmbCustCode.Text = ""
                cmbCustCode.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub cmbCustCode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            If cmbCustCode.SelectedItem IsNot Nothing Then
                ' Fills the received-from text with the selected customer's col4 value.
                cmbReceivedFrom.Text = CType(cmbCustCode.SelectedItem, Object).col4
            Else
                cmbReceivedFrom.Text = ""
                cmbReceivedFrom.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Moves an editor vertically onto the current grid row and loads that cell's value into it.
    ''' The flex grid measures in twips, and dividing by 15 gives pixels at 96 DPI: a CellTop of 300
    ''' twips places the control 20 pixels below the grid's top. The column comes from Control.Tag,
    ''' so VerticallyAlignControlOnGrid must have run first. Controls of any other type, such as the
    ''' cmdArap button, are only positioned.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = (flx.Top + (flx.CellTop / 15))
            Control.Height = flx.CellHeight / 15

            If TypeOf Control Is TextBox Then
                Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo's selection rather than assigning an empty Text.
                If flx.get_TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.get_TextMatrix(flx.Row, Control.tag) <> "" Then
                    ' Under Option Strict Off the cell text is converted implicitly to a date;
                    ' text that cannot be converted throws and is re-raised below.
                    Control.value = flx.get_TextMatrix(flx.Row, Control.tag)
                Else
                    ' An empty date cell unticks the picker, and any error from setting Checked is
                    ' ignored.
                    Try
                        Control.Checked = False
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception
            ' Re-raises with the form's type name and the failing method's name appended, for the
            ' caller's message box.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes an editor to one grid column and records that column in its Tag for the horizontal
    ''' pass. Setting flx.Col moves the grid's current column as a side effect, because CellWidth
    ''' and CellLeft describe the current cell. For example, a CellLeft of 1500 twips gives a Left
    ''' 100 pixels right of the grid.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            flx.Col = EnumValue
            cntl.Tag = EnumValue
            cntl.Width = flx.CellWidth / 15
            cntl.Left = (flx.Left + flx.CellLeft / 15)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Places each in-grid editor over its own column of flxBRBP. When this finishes, the grid's
    ''' current column is ArapButton.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()
        Try
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.lobcode, CmbLob)
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.accountname, cmbAccountName)
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.Amount, txtAmount)
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.InvNo, txtInvno)
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.Deductions, txtDeductions)
            VerticallyAlignControlOnGrid(flxBRBP, EnumGridColumns.ArapButton, cmdArap)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the vertical pass, because each editor's Tag must already hold its column. It
    ''' moves every editor onto the current row and loads its cell value.
    ''' </summary>
    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            HorizontallyAlignControlOnGrid(CmbLob, flxBRBP)
            HorizontallyAlignControlOnGrid(cmbAccountName, flxBRBP)
            HorizontallyAlignControlOnGrid(txtAmount, flxBRBP)
            HorizontallyAlignControlOnGrid(txtInvno, flxBRBP)
            HorizontallyAlignControlOnGrid(txtDeductions, flxBRBP)
            HorizontallyAlignControlOnGrid(cmdArap, flxBRBP)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtChequeNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChequeNo.TextChanged
        ' Keeps the cheque number in upper case as it is typed.
        TextToUpperCase(txtChequeNo)
    End Sub

    Private Sub FillReasons()
        Try
            Dim DsReason As New DataSet
            ' Reason_Name is shown and Reason_ID is kept alongside it. The two empty headers leave
            ' the remaining combo columns unused.
            Dim ColumnHeaders() As String = {"Reason_Name", "Reason_ID", "", ""}
            Dim oBsCommon As New BusServices.bsCommon
            Dim strErrorString As String = ""

            Dim objUtil As New Utilities.Utilities

            ' Loads the reasons list with the "Q" code. A non-empty error string that comes back
            ' is shown to the user and the combo is not filled.
            DsReason = oBsCommon.getReasons("Q", strErrorString)
            If strErrorString <> "" Then
                MsgBox(strErrorString, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            objUtil.Fill_IBISCombo(cmbReason, DsReason, ColumnHeaders)

            DsReason = Nothing
            oBsCommon = Nothing
            objUtil = Nothing

            oBsCommon = Nothing

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    Private Sub cmdRevChqOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRevChqOK.Click
        Dim blnchkChqBounce As Boolean
        Dim sttLogData As LogData
        Dim sttBankRemit As New BankReceipt
        Dim bsBankRemit As New BusServices.bsBankReceipt
        Dim objWSMisc As New BusServices.WSMisc.WSMisc
        Dim dtLastYearDate As Date
        Dim StrMessage As String
        Dim strRemarks As String
        ' Hides the reversal panel at the start; each validation failure below shows it again so
        ' the user can correct the input.
        grpReverseCheque.Visible = False
        DtReverseDate.Enabled = False

        If cmbReason.SelectedItem Is Nothing Then
            MsgBox("Please select Reason for Cheque Bounce", MsgBoxStyle.Information, "Message")
            grpReverseCheque.Visible = True
            cmbReason.Focus()
        ElseIf (RdblReversChq.Checked = False And RdblReverseWithDBNote.Checked = False) Then
            MsgBox("Please select Proper reversal option", MsgBoxStyle.Information, "Message")
            grpReverseCheque.Visible = True
            RdblReversChq.Focus()
        Else
            ' Builds the remarks as the reason name with its ID in brackets, for example
            ' "Insufficient funds(3)".
            strRemarks = CType(cmbReason.SelectedItem, Object).col1 & "(" & CType(cmbReason.SelectedItem, Object).col2 & ")"
            ' Only users listed in gstrEnableDocDateForUsers may change the reversal date. The
            ' user id is wrapped in commas so that id 12 does not match inside ",112,", which
            ' relies on the list itself beginning and ending with a comma.
            If gstrEnableDocDateForUsers.Contains("," & gstrUserId & ",") Then
                DtReverseDate.Enabled = True
            End If
            If DtReverseDate.Value < DtpDocumentDate.Value Then
                MsgBox("Reversal Date Should not be Less than Document Date", MsgBoxStyle.Information, "Message")
                grpReverseCheque.Visible = True
                DtReverseDate.Focus()
            Else
                ' The reversal date must be either the last-year date returned by the service or
                ' the login date. The last-year date is accepted only when the document is not
                ' dated after it; any other date is rejected.
                dtLastYearDate = objWSMisc.GetLastYearDate(gStrCompCode, gStrLocCode, gStrLOBCode, gStrLOBYear, gStrLoginDate)
                If DtReverseDate.Value = dtLastYearDate Then
                    If DtpDocumentDate.Value > dtLastYearDate Then
                        MsgBox("Invalid Reversal Date Enter", MsgBoxStyle.Information, "Message")
                        grpReverseCheque.Visible = True
                        Exit Sub
                    End If
                ElseIf DtReverseDate.Value <> gStrLoginDate Then
                    MsgBox("Invalid Reversal Date Enter", MsgBoxStyle.Information, "Message")
                    grpReverseCheque.Visible = True
                    Exit Sub
                End If
                ' The string "TRUE" is converted to Boolean under Option Strict Off. A plain
                ' reversal sends False, while reversal with a debit note sends True, as
                ' blnCheqBounceForAcc.
                If RdblReversChq.Checked = "TRUE" Then
                    blnchkChqBounce = False
                Else
                    blnchkChqBounce = True
                End If
                If MsgBox("Cheque Amount will be Bounced", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    ' The reversal needs two confirmations. Answering No to this second one leaves
                    ' the form as it is.
                    If MsgBox("Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                        ' Deletes the XML file before the receipt and log data are built for the
                        ' Reversal call.
                        Delete_XmlFile()
                        sttBankRemit = setBsProperties()
                        sttBankRemit.blnCheqBounceForAcc = blnchkChqBounce
                        sttLogData = setLoginProperties()
                        StrMessage = bsBankRemit.Reversal(txtDocumentNumber.Tag, DtReverseDate.Value, gstrBankRP, sttBankRemit, sttLogData, gstrCurrency, gstrExchangeRate, strRemarks, gstrUserId)
                        ' An empty return means the reversal succeeded; any other text is shown as
                        ' it came back. CmdCancel_Click then returns the form to its idle state in
                        ' either case.
                        If StrMessage = "" Then
                            MsgBox("Bank Receipt No : " & txtDocumentNumber.Text & " Deleted.", MsgBoxStyle.Information, "Message")
                        Else
                            MsgBox(StrMessage, MsgBoxStyle.Information, "Message")
                        End If
                        CmdCancel_Click(eventSender, eventArgs)

                    End If
                Else
                    ' Declining the first confirmation hides the reversal date and its label,
                    ' resets that date to the login date and lets the document date be edited
                    ' again.
                    lblChequeReversal.Visible = False
                    DtpDocReversalDate.Value = gStrLoginDate
                    DtpDocReversalDate.Visible = False
                    DtpDocumentDate.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub cmdRevChqCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRevChqCancel.Click
        ' Closing the panel also cancels the whole operation through CmdCancel_Click.
        grpReverseCheque.Visible = False
        CmdCancel_Click(eventSender, eventArgs)
    End Sub

    Private Sub txtRemarks_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRemarks.MouseHover
        ' Shows the full remarks as a tooltip, so text longer than the box can still be read.
        Dim sMessage As String = txtRemarks.Text
        ToolTipBankReceipt.SetToolTip(txtRemarks, sMessage)
    End Sub

End Class

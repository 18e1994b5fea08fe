Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports BusComm = BusinessComponent
Imports BusinessRules
Imports BusinessComponent
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Runtime
Imports System
Imports System.Math
Imports WsDosPrinting
Imports WsBankVoucher
Partial Public Class FrmOrderProcess

    Inherits System.Windows.Forms.Form

#Region "Private Function"
    Private Sub FgrInvoice_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrInvoice.Enter

    End Sub
    ''' <summary>
    ''' Typed keys reach the field only when gstrAllowCashDiscEntry is "TRUE" in any letter
    ''' case; otherwise every key press is swallowed, so the percent box is effectively
    ''' read-only.
    ''' </summary>
    Private Sub txtCashDiscPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashDiscPer.KeyPress

        If UCase(gstrAllowCashDiscEntry) = "TRUE" Then
            ' NumericOnly receives the current text and 9, which bounds what can be typed into
            ' the percent.
            NumericOnly(e, Asc(e.KeyChar), "", txtCashDiscPer.Text, 9)
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub txtCashDiscPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscPer.TextChanged
        ' The percent is copied to the current row only while column 20 of that row is zero or
        ' blank.
        If Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 20)) = 0 Then
            ' Column 18 of the selected grid row holds the cash discount percent that is later
            ' read back from the grid.
            FgrInvoice.TextMatrix(FgrInvoice.Row, 18) = txtCashDiscPer.Text
            ' gstrCashDiscountOn picks the base for the amount: "INVVALUE" uses column 6 and
            ' "PV" uses column 37; any other setting leaves TxtCashDisc as it was before
            ' rounding.
            If gstrCashDiscountOn = "INVVALUE" Then
                TxtCashDisc.Text = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6)) * Val(txtCashDiscPer.Text) / 100
            ElseIf gstrCashDiscountOn = "PV" Then
                TxtCashDisc.Text = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 37)) * Val(txtCashDiscPer.Text) / 100
            End If
            ' Rounds to a whole amount, for example 12345 at 2.5 percent gives 308.625 and
            ' becomes 309; Math.Round rounds halves to even, so 308.5 becomes 308.
            TxtCashDisc.Text = Math.Round(Val(TxtCashDisc.Text))
        End If
    End Sub

    Private Sub txtCashDiscPer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscPer.Validated
        Dim ObjSvr As New BusServices.bsRevDC
        Dim ObjUtility As New Utilities.Utilities
        ' A percent above 100 is cleared; clearing the text raises TextChanged again, which
        ' resets column 18 and the amount for the row.
        If Val(txtCashDiscPer.Text) > 100 Then
            MsgBox("Cash Disc % cannot be greater than 100", MsgBoxStyle.Information, "MEESAGE")
            txtCashDiscPer.Text = ""
        End If
        If UCase(gstrAllowCashDiscEntry) = "TRUE" Then
            If gblnAllowFixCashDiscPerInOrderProcess = True Then
                ' The allowed list must be comma-delimited at both ends, for example ",2,5,";
                ' the text is matched exactly, so "5" passes but "5.0" or " 5" does not.
                If gstrCashDisFixPerInOrderProcess.Contains("," & txtCashDiscPer.Text & ",") = False Then
                    MsgBox("Please enter valid Cash Disc %", MsgBoxStyle.Information, "Message")
                    txtCashDiscPer.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub cmdAttachDBNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttachDBNote.Click

        Dim ObjCommon As New BusServices.bsCommon

        Try
            ' Debit notes are attached only to invoices whose sub-type does not contain "G";
            ' other documents get no response.
            If TranType = "INV" And Not gstrSubTranType.Contains("G") Then
                Me.Cursor = Cursors.AppStarting
                Dim ObjMiscA As New BusServices.bsMiscelleanous
                Dim objOrdPar As New BusServices.WsOrdProcess.OrdProcPar

                Dim StrAttachDocLobId As String
                ' IsAttached is asked about the document held in StrInvStn_DocId, not the grid
                ' row, so that value must already point at the chosen invoice.
                If ObjBsOrdProc.IsAttached(Trim(StrInvStn_DocId), TranType, objOrdPar) = False Then


                    ' For sub-type "CM" the last-transaction date check is skipped and
                    ' attachment proceeds directly.
                    If gstrSubTranType <> "CM" Then
                        ' Characters 9 to 12 of the document id in column 0 are taken as the
                        ' LOB id, so ids shorter than 12 characters yield a shorter or empty
                        ' id.
                        StrAttachDocLobId = Mid(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), 9, 4)
                        If ValidateLastTransactDate(StrAttachDocLobId) = False Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                    ' AttachDoc is called with False and True only after the document is
                    ' confirmed unattached and the date check has passed.
                    AttachDoc(False, True)
                Else
                    MsgBox("This invoice already has attached documents")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
        ObjCommon = Nothing
    End Sub
    ''' <summary>
    ''' Returns True unless ValidateTransactDate gives back a non-empty message, in which case
    ''' the message is shown with dtLastTransact in UI date format and False is returned.
    ''' </summary>
    Private Function ValidateLastTransactDate(ByVal strLobID As String) As Boolean
        Dim ObjMisc As New BusServices.bsOrderEntry
        Dim objUty As New Utilities.Utilities
        Dim dtLastTransact As Date
        Dim strErrMsg As String
        Try
            ValidateLastTransactDate = True
            ' The company, location and login date globals are passed together with the LOB
            ' id; an empty string means the login date is acceptable for posting.
            strErrMsg = ObjMisc.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtLastTransact, strLobID)
            If strErrMsg <> "" Then
                MsgBox(strErrMsg & "" & objUty.DateInUIFormat(dtLastTransact), MsgBoxStyle.Information, "Error Message")
                ValidateLastTransactDate = False
            End If
            ObjMisc = Nothing
            objUty = Nothing
        Catch exp As Exception
            ObjMisc = Nothing
            objUty = Nothing
            ' Errors are rethrown with the form type and failing method appended, so callers
            ' such as cmdAttachDBNote_Click show them in their own message box.
            Throw New System.ApplicationException(exp.Message & vbCrLf & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Function


    Private Sub txtCSTDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCSTDiscount.KeyPress
        ' Digits only and no decimal point, so the tax discount is always a whole amount.
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    Private Sub txtCSTDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCSTDiscount.TextChanged
        ' Every edit is mirrored straight into column 32 of the currently selected grid row,
        ' which keeps that row's value in step with the box.
        FgrInvoice.TextMatrix(FgrInvoice.Row, 32) = txtCSTDiscount.Text
    End Sub

    Private Sub txtCSTDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCSTDiscount.Validated
        ' The tax discount may not exceed the document value in column 6; for example a value
        ' of 5000 with a discount of 6000 clears the box, and TextChanged then blanks column
        ' 32.
        If Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6)) < Val(txtCSTDiscount.Text) Then
            MsgBox("Tax Discount cannot be greater than document value.", MsgBoxStyle.Information, "MEESAGE")
            txtCSTDiscount.Text = ""
        End If
    End Sub

    Private Sub cmbcustCode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbcustCode.KeyDown
        ' Delete clears both the selection and the typed text, which in turn clears the
        ' customer name through SelectedIndexChanged.
        If e.KeyCode = Keys.Delete Then
            Me.cmbcustCode.SelectedIndex = -1
            Me.cmbcustCode.Text = ""
        End If
    End Sub


    Private Sub cmbcustCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbcustCode.SelectedIndexChanged
        Try
            If Me.cmbcustCode.SelectedItem IsNot Nothing Then
                ' col2 of the selected item is read late-bound; an item without that member
                ' throws and the error is shown in a message box.
                Me.CmbCustName.Text = Me.cmbcustCode.SelectedItem.col2
            Else
                Me.CmbCustName.SelectedIndex = -1
                Me.CmbCustName.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' The name and code combos update each other from the selected item's col2, so picking
    ''' either one keeps the pair in step.
    ''' </summary>
    Private Sub CmbCustName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CmbCustName.SelectionChangeCommitted
        If Me.CmbCustName.SelectedItem IsNot Nothing Then
            Me.cmbcustCode.Text = Me.CmbCustName.SelectedItem.col2
        End If
    End Sub
    Private Sub cmbcustCode_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbcustCode.SelectionChangeCommitted
        Try
            If Me.cmbcustCode.SelectedItem IsNot Nothing Then
                Me.CmbCustName.Text = Me.cmbcustCode.SelectedItem.col2
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub CmbCustName_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedValueChanged
        If Me.CmbCustName.SelectedItem IsNot Nothing Then
            Me.cmbcustCode.Text = Me.CmbCustName.SelectedItem.col2
        End If
    End Sub

    Private Sub txtDocFreight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDocFreight.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub CmdPrint_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrint.CursorChanged

    End Sub


    Private Sub cmdExciseOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExciseOK.Click
        Dim strDocNo As String = ""
        Dim strDocNoNew As String = ""
        Dim intCount As Integer
        Dim objdos As Object

        ' Row 0 is the header, so scanning starts at 1; column 34 holds "Y" for documents
        ' ticked for printing.
        For intCount = 1 To FgrInvoice.Rows - 1
            If FgrInvoice.TextMatrix(intCount, 34) = "Y" Then
                ' Two lists are built: strDocNo with each id wrapped in doubled single quotes,
                ' and strDocNoNew as a plain comma list.
                strDocNo = strDocNo & ",''" & FgrInvoice.TextMatrix(intCount, 0) & "''"
                strDocNoNew = strDocNoNew & "," & FgrInvoice.TextMatrix(intCount, 0) & ""
            End If
        Next

        If Trim(strDocNo) = "" Then
            MsgBox("No " & IIf(TranType = "INV", "Invoice", "STN") & " Selected For Print", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        ' Mid from position 2 drops the leading comma added by the loop; for ids A1 and B2
        ' strDocNo becomes ''A1'',''B2'' and strDocNoNew becomes A1,B2.
        strDocNo = Mid(strDocNo, 2, Len(strDocNo))
        strDocNoNew = Mid(strDocNoNew, 2, Len(strDocNoNew))
        ' The id list is wrapped as '(...)', giving '(''A1'',''B2'')' in the example above,
        ' before being handed to the printing component.
        strDocNo = "'(" & strDocNo & ")'"
        ' Each print option is tested separately, and the dialog group is hidden only after a
        ' print has been sent.
        If optProfomaInv.Checked = True Then
            objdos = New DosPrinting.bsProfomaInvDALRODOR
            ' Proforma printing uses the same report parameters as the excise print below
            ' except for the report name and page value, plus the From and To dates in
            ' MM/dd/yyyy form.
            objdos.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, strDocNoNew, "", Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
            GrpStnExcise.Visible = False
        Else
            optProfomaInv.Checked = False
        End If
        If optStnExcise.Checked = True Then
            objdos = New DosPrinting.bsExciseSTNPCIL
            ' The excise print also passes BlnValue and the selected LOB text, which the
            ' proforma print does not.
            objdos.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocNo, 66, 654, "B", "D", "SndRptExciseSTNDocument", gstrFilePath_IbisParameter, strDocNoNew, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
            GrpStnExcise.Visible = False
        Else
            optStnExcise.Checked = False
        End If

    End Sub

    Private Sub CmdExciseCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExciseCancel.Click
        GrpStnExcise.Visible = False
    End Sub

    Private Sub CmdIssueOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdIssueOk.Click
        Dim ObjIss As BusServices.bsOrderProcess
        Dim strMsg As String
        Dim strDocId As String
        Try
            ObjIss = New BusServices.bsOrderProcess
            If grpIssueDt.Visible = True Then
                grpIssueDt.Visible = False
                ' The date update always applies to the grid row that was current when
                ' BtnUpdateIssue opened the dialog, because the grid is disabled while the
                ' dialog is shown.
                strDocId = FgrInvoice.TextMatrix(FgrInvoice.Row, 0)
                strMsg = ObjIss.UpdateIssueDate(strDocId, DtpIssueDate.Value, DtpDispatchDate.Value)
                ' An empty message from UpdateIssueDate means success; any text returned is
                ' shown to the user as it stands.
                If strMsg = "" Then
                Else
                    MsgBox(strMsg)
                End If
                With FgrInvoice
                    ' Columns 35 and 36 are refreshed from the pickers so the grid shows the
                    ' new dates without reloading.
                    If Trim(DtpIssueDate.Value) <> "" Then .TextMatrix(FgrInvoice.Row, 35) = DtpIssueDate.Value
                    If Trim(DtpDispatchDate.Value) <> "" Then .TextMatrix(FgrInvoice.Row, 36) = DtpDispatchDate.Value
                End With
            End If
            ' Re-enables the rest of the form whether or not the dialog had been visible.
            enableDisableControlsForIssueDate(False)
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
            enableDisableControlsForIssueDate(False)
        End Try
    End Sub

    Private Sub CmdIssueCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdIssueCancel.Click
        Try
            enableDisableControlsForIssueDate(False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Acts as a modal toggle: showing the issue-date group disables every other action and
    ''' filter control, and hiding it restores them all.
    ''' </summary>
    Private Sub enableDisableControlsForIssueDate(ByVal blnShow As Boolean)
        Try
            'show top most group box.
            grpIssueDt.Visible = blnShow
            ' BringToFront keeps the group above the grid and tabs it overlaps.
            grpIssueDt.BringToFront()


            CmdSaveTextFile.Enabled = Not blnShow
            CmdPrint.Enabled = Not blnShow
            cmdPrePrint.Enabled = Not blnShow
            BtnSave.Enabled = Not blnShow
            CmdInvAdjs.Enabled = Not blnShow
            CmdInvDtls.Enabled = Not blnShow
            ChkPrintAll.Enabled = Not blnShow
            FgrInvoice.Enabled = Not blnShow
            GrpStnExcise.Enabled = Not blnShow
            cmdAttachDBNote.Enabled = Not blnShow
            BtnRev.Enabled = Not blnShow
            BtnUpdateIssue.Enabled = Not blnShow
            CmbLob.Enabled = Not blnShow
            BtnBankDtl.Enabled = Not blnShow
            TxtNoOfInv.Enabled = Not blnShow
            DtpFrom.Enabled = Not blnShow
            DtpTo.Enabled = Not blnShow
            cmbCustType.Enabled = Not blnShow
            cmbcustCode.Enabled = Not blnShow
            CmbCustName.Enabled = Not blnShow
            CmdView.Enabled = Not blnShow

        Catch exp As Exception
            Throw New System.ApplicationException(exp.Message & vbCrLf & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Sub

    Private Sub BtnUpdateIssue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateIssue.Click
        Try
            With FgrInvoice
                ' An existing issue date in column 35 is loaded into the picker; a blank cell
                ' falls back to the current date and time.
                If .TextMatrix(FgrInvoice.Row, 35) <> "" Then
                    DtpIssueDate.Value = .TextMatrix(FgrInvoice.Row, 35)
                    DtpIssueDate.Enabled = True
                    CmdIssueOk.Enabled = True
                Else
                    DtpIssueDate.Value = Date.Now
                    DtpIssueDate.Enabled = True
                    CmdIssueOk.Enabled = True
                End If
                If .TextMatrix(FgrInvoice.Row, 36) <> "" Then
                    ' The dispatch date is assigned through Text rather than Value, so the
                    ' cell string is parsed by the picker itself.
                    DtpDispatchDate.Text = .TextMatrix(FgrInvoice.Row, 36)
                    DtpDispatchDate.Enabled = True
                    CmdIssueOk.Enabled = True
                Else
                    DtpDispatchDate.Value = Date.Now
                    DtpDispatchDate.Enabled = True
                    CmdIssueOk.Enabled = True
                End If
            End With
            ' The pickers are filled before the group is shown so the user edits the row's
            ' current values.
            enableDisableControlsForIssueDate(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub CmdCommission_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCommission.Click
        Dim DsOnLoad As DataSet
        Dim DsExisting As DataSet
        Dim dsLinkDetails As DataSet
        Dim I As Integer
        Dim objCommission As BusServices.WsCommissionLink.WsCommissionLink
        Dim dtDocDate As Date

        Dim strDocNo As String
        Dim strDocNoNew As String
        Try

            DsOnLoad = New DataSet
            DsExisting = New DataSet
            dsLinkDetails = New DataSet
            ' The link date starts at the login date and is overwritten only when an existing
            ' link header is found.
            dtLinkDate.Value = gStrLoginDate


            strDocNo = ""
            strDocNoNew = ""
            For I = 1 To FgrInvoice.Rows - 1
                ' A row qualifies only when it is ticked in column 34 and both columns 10 and
                ' 11 are non-blank; the message below refers to these as Lr details.
                If FgrInvoice.TextMatrix(I, 34) = "Y" And (Trim(FgrInvoice.TextMatrix(I, 10)) <> "") And (Trim(FgrInvoice.TextMatrix(I, 11)) <> "") Then
                    strDocNo = strDocNo & ",'" & FgrInvoice.TextMatrix(I, 0) & "'"
                    strDocNoNew = strDocNoNew & "," & FgrInvoice.TextMatrix(I, 0) & ""
                    ' dtDocDate keeps the date from the last qualifying row, and only that
                    ' date is used to load agents when no link exists.
                    dtDocDate = FgrInvoice.TextMatrix(I, 2)
                End If
            Next

            If strDocNo = "" Then
                MsgBox("Lr Details are not updated for selected Document." & vbCrLf & " Please select proper Document for link.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            strDocNo = Mid(strDocNo, 2, Len(strDocNo))
            strDocNoNew = Mid(strDocNoNew, 2, Len(strDocNoNew))
            ' Ids here use single quotes inside parentheses, for example ('A1','B2'), unlike
            ' the doubled quotes built for printing.
            strDocNo = "(" & strDocNo & ")"

            ' Swaps the invoice and product tabs out for the commission tab, so the commission
            ' view replaces the document lists on screen.
            tabOrderProcess.TabPages.Add(TabCommission)
            tabOrderProcess.SelectedTab = TabCommission
            tabOrderProcess.TabPages.Remove(tpInvoice)

            tabOrderProcess.TabPages.Remove(tpProduct)


            objCommission = New BusServices.WsCommissionLink.WsCommissionLink
            dsLinkDetails = objCommission.OpenLinkDetails(strDocNo)

            ' Existing link details fill the header, order list and invoice list; when
            ' OpenLinkDetails returns Nothing, the agent combo is filled for dtDocDate
            ' instead.
            If dsLinkDetails Is Nothing = False Then
                If dsLinkDetails.Tables("Header").Rows.Count > 0 Then
                    cmbPartyName.Text = dsLinkDetails.Tables("Header").Rows(0).Item("Acc_Name")
                    dtLinkDate.Value = dsLinkDetails.Tables("Header").Rows(0).Item("Link_Date")
                End If

                If dsLinkDetails.Tables("Order").Rows.Count > 0 Then
                    dgrdOrderList.DataSource = dsLinkDetails.Tables("Order")
                    SetOrderList()
                End If

                If dsLinkDetails.Tables("Invoice").Rows.Count > 0 Then
                    dgrdInvoice.DataSource = dsLinkDetails.Tables("Invoice")
                    SetInvoiceList()
                    ' A link that already has invoices is shown read-only with saving
                    ' disabled.
                    dgrdInvoice.ReadOnly = True
                    CmdCommissionSave.Enabled = False
                End If
            Else
                DsOnLoad = objCommission.FillAgentCmbo(dtDocDate)
                Fillcombo(DsOnLoad)
                CmdCommissionSave.Enabled = False
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' The cursor is reset after both the success and error paths, but the early Exit Sub
        ' above returns before this line.
        Me.Cursor = Cursors.Default
    End Sub

#End Region


#Region "Sub Rotuine"

#End Region

End Class

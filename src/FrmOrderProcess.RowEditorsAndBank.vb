Imports BusServices.WsOrdProcess
Imports BusServices.WsRevDC
Imports Utilities
Imports IBISComboBox
Imports System.String

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the grid selection moves. It hides the row editors and then decides which editors
    ''' and buttons the new row gets from the values already stored in that row.
    ''' </summary>
    Private Sub FgrInvoice_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrInvoice.EnterCell
        If mblnIsLoaded = False Then Exit Sub
        If mblnAligningControlsOnGrid = True Then Exit Sub
        If mblnEnterCellMain = True Then Exit Sub
        mblnEnterCellMain = True
        Try

            HideControls()

            BtnBankDtl.Enabled = False
            BtnRev.Enabled = False
            With FgrInvoice
                ' Row 0 is the header, so a grid with one row holds no documents.
                If .Rows <= 1 Then Exit Sub
                StrInvStn_DocId = FgrInvoice.TextMatrix(FgrInvoice.Row, 0)
                ' A row can still be edited when its LR number, LR date or shipper is blank, or
                ' when column 31 holds "Y". Only such rows get the overlay editors and the bank
                ' and reversal buttons.
                If Strings.Trim(.TextMatrix(.Row, 10)) = "" Or Strings.Trim(.TextMatrix(.Row, 11)) = "" Or Strings.Trim(.TextMatrix(.Row, 12)) = "" Or Strings.Trim(.TextMatrix(.Row, 31)) = "Y" Then
                    IsInvAdjusted(Strings.Trim(.TextMatrix(.Row, 0)))
                    ShowControls()
                    BtnBankDtl.Enabled = True
                    BtnRev.Enabled = True
                    ' For invoices the reversal button also depends on mblnCanDelete. For other
                    ' transaction types, entering the row is enough to enable it.
                    If TranType = "INV" Then
                        BtnRev.Enabled = mblnCanDelete
                    End If
                End If
                If gblnAttachorAdjust = False Then
                    CmdInvAdjs.Enabled = True

                Else
                    StrInvStn_DocId = .TextMatrix(FgrInvoice.Row, 0)
                    CmdAttach.Enabled = True
                End If

                ' Adjust and attach are only offered while the row lacks an LR number, an LR date
                ' or a transporter code in column 14. For example, a row with all three filled
                ' gets all three buttons disabled.
                If Strings.Trim(FgrInvoice.TextMatrix(FgrInvoice.Row, 10)) <> "" And Strings.Trim(FgrInvoice.TextMatrix(FgrInvoice.Row, 11)) <> "" And Strings.Trim(FgrInvoice.TextMatrix(FgrInvoice.Row, 14)) <> "" Then
                    CmdInvAdjs.Enabled = False
                    CmdAttach.Enabled = False
                    cmdAttachDBNote.Enabled = False
                Else
                    CmdInvAdjs.Enabled = True
                    CmdAttach.Enabled = True

                    cmdAttachDBNote.Enabled = True
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' The guard is cleared only after the handler finishes, including when an exception has
        ' been shown.
        mblnEnterCellMain = False
    End Sub

    ''' <summary>
    ''' Copies the LR number into column 10 of the current row on every keystroke. It also sets the
    ''' customer combo to the row's account name from column 4.
    ''' </summary>
    Private Sub TxtLrNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLrNo.TextChanged
        FgrInvoice.TextMatrix(FgrInvoice.Row, 10) = TxtLrNo.Text
        CmbCustName.SelectedItem = FgrInvoice.TextMatrix(FgrInvoice.Row, 4)
    End Sub
    ''' <summary>
    ''' Copies the shipper value into column 12 of the current row on every keystroke.
    ''' </summary>
    Private Sub TxtShiper_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShiper.TextChanged
        FgrInvoice.TextMatrix(FgrInvoice.Row, 12) = TxtShiper.Text
    End Sub

    Private Sub TxtLrNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLrNo.Validated
        Try
            ''Change the LR no in the grid only at the time of saving
            IsNewLr()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' A checked picker means an LR date was chosen. The date must lie between the invoice date in
    ''' column 2 and today, otherwise the picker is unchecked and column 11 is cleared.
    ''' </summary>
    Private Sub DtpLr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpLr.Validated
        Dim objBsUtil As New Utilities.Utilities
        Dim DtDocDate As Date
        Try
            If DtpLr.Checked = True Then
                FgrInvoice.TextMatrix(FgrInvoice.Row, 11) = DtpLr.Text
                ' For example, a date one day after today is rejected here and column 11 is
                ' emptied.
                If DtpLr.Value > Today.Date Then
                    MsgBox("LR date can not be greater than " & Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Information, "MESSAGE")
                    DtpLr.Checked = False
                    FgrInvoice.TextMatrix(FgrInvoice.Row, 11) = ""
                End If
                ' The invoice date is read back from the grid text, so column 2 must hold text
                ' that returnAsDateType can parse.
                DtDocDate = objBsUtil.returnAsDateType(FgrInvoice.TextMatrix(FgrInvoice.Row, 2))
                ' This check runs even if the future-date check above has just cleared column 11,
                ' because it compares DtpLr.Value again.
                If DtpLr.Value < DtDocDate Then
                    MsgBox("LR date Can not  be less than Invoice Date.", MsgBoxStyle.Information, "MESSAGE")
                    DtpLr.Checked = False
                    FgrInvoice.TextMatrix(FgrInvoice.Row, 11) = ""
                End If
            Else
                FgrInvoice.TextMatrix(FgrInvoice.Row, 11) = ""
            End If
            ''Change the LR no in the grid only at the time of saving
            IsNewLr()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objBsUtil = Nothing

    End Sub

    Private Sub TxtShiper_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShiper.Validated
        Try

            ''Change the LR no in the grid only at the time of saving
            IsNewLr()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' The shipper field accepts whole numbers only.
    ''' </summary>
    Private Sub TxtShiper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShiper.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    ''' <summary>
    ''' Stores the transporter's display text in column 13 and the selected item's second column in
    ''' column 14. Column 14 is one of the values EnterCell checks before it disables adjustment.
    ''' </summary>
    Private Sub CmbTransport_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTransport.SelectedIndexChanged
        If (Not IsNothing(CmbTransport.SelectedItem) And CmbTransport.Text <> "") Then
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = CmbTransport.Text
            FgrInvoice.TextMatrix(FgrInvoice.Row, 14) = CmbTransport.SelectedItem.col2
        Else
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = ""
            FgrInvoice.TextMatrix(FgrInvoice.Row, 14) = ""
            ' An empty or unmatched entry clears both columns and the selection, so no stale
            ' transporter code stays in the row.
            CmbTransport.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Opens the bank and insurance panel for the current row. For non-STN documents it first loads
    ''' bank lists for the row's account in column 3, unless they are already available.
    ''' </summary>
    Private Sub BtnBankDtl_CLICK(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBankDtl.Click

        Dim llngbanknodtl As String = ""
        Grp.Enabled = False
        Try
            If TranType = "STN" Then IsBankDtlAvailable = True
            'InPut Bank details only if Bank details was not available
            If IsBankDtlAvailable = False Then
                llngbanknodtl = FgrInvoice.TextMatrix(FgrInvoice.Row, 3)

                ' When no bank details can be found, the panel is not shown and control jumps to
                ' the label below, which re-enables the group box.
                If FillBankDtls(gStrLocCode, gStrCompCode, llngbanknodtl) = False Then
                    MsgBox("Bank Details are not available.", MsgBoxStyle.Exclamation, "Message")
                    GoTo ExitFunction
                End If
            End If

            txtbank_ac.Text = ""
            TxtBank_name.Text = ""
            TxtBank_Branch.Text = ""
            txtInsurancetext.Text = ""
            With FgrInvoice

                ' variable values are checked before assignment
                If Strings.Trim(.TextMatrix(FgrInvoice.Row, 23)) <> "" Then
                    chkDocThroBank.Checked = True
                    txtbank_ac.Text = Strings.Trim(.TextMatrix(FgrInvoice.Row, 23))
                    icmbBank_Name.Text = .TextMatrix(FgrInvoice.Row, 24)
                    icmbBank_Branch.Text = .TextMatrix(FgrInvoice.Row, 25)
                Else
                    chkDocThroBank.Checked = False
                End If
                ' Column 26 holds "Y" or "N". The insurance text in column 27 is loaded only when
                ' it holds "Y".
                If Strings.Trim(.TextMatrix(FgrInvoice.Row, 26)) = "Y" Then
                    chkInsurance_covered.Checked = True
                    txtInsurancetext.Text = .TextMatrix(FgrInvoice.Row, 27)
                Else
                    chkInsurance_covered.Checked = False
                End If
                TxtRemarks.Text = .TextMatrix(FgrInvoice.Row, 28)
            End With
            PanelBankDtl.Visible = True
            PanelBankDtl.BringToFront()
            ' Only invoices may be sent through a bank; for other types the check box is locked.
            If TranType = "INV" Then
                chkDocThroBank.Enabled = True

            Else
                chkDocThroBank.Enabled = False

            End If
            ' The group stays disabled while the panel is open, so its OK writes to this row;
            ' CmdOk_Click and CmdCancel_Click enable it again.
            Grp.Enabled = False
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
ExitFunction:
        'group was not coming to new cursor
        Grp.Enabled = True
    End Sub


    ''' <summary>
    ''' Hides the bank panel without writing any of its fields back to the grid.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        If PanelBankDtl.Visible = True Then
            PanelBankDtl.Visible = False
        End If
        Grp.Enabled = True
    End Sub

    ''' <summary>
    ''' Pressing Delete clears both the selection and the typed text, which fires the change
    ''' handlers and empties the grid.
    ''' </summary>
    Private Sub CmbCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCustName.KeyDown
        If e.KeyCode = Keys.Delete Then
            CmbCustName.SelectedIndex = -1
            CmbCustName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Any change of customer cuts the grid back to its header row. It then copies the selected
    ''' item's second column into the customer code combo, or clears that combo when nothing
    ''' matches.
    ''' </summary>
    Private Sub CmbCustName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        Try

            ' IsAnyBlank runs before the grid is cleared, so it still sees the rows of the
            ' previous customer.
            IsAnyBlank()

            FgrInvoice.Rows = 1
            HideControls()
            If Not CmbCustName.SelectedItem Is Nothing Then
                If CmbCustName.SelectedIndex = -1 Then

                    FgrInvoice.Rows = 1
                    HideControls()
                End If
                If CmbCustName.Text = "" Then
                    FgrInvoice.Rows = 1
                    HideControls()
                End If
                cmbcustCode.Text = CmbCustName.SelectedItem.col2
            Else
                cmbcustCode.SelectedIndex = -1
                cmbcustCode.Text = ""
            End If


            ' The grid no longer holds documents, so printing stays off until a new view fills it.
            CmdPrint.Enabled = False
            cmdPrePrint.Enabled = False

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the code combo in step with the name combo when the user leaves the field without
    ''' choosing an item.
    ''' </summary>
    Private Sub CmbCustName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.LostFocus
        CmbCustName.Text = CmbCustName.Text
        If (Not CmbCustName.SelectedItem Is Nothing) Then
            cmbcustCode.Text = CmbCustName.SelectedItem.col2
        Else
            cmbcustCode.SelectedIndex = -1
            cmbcustCode.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Turning bank dispatch off clears the account number and disables all bank inputs. It also
    ''' puts the bank combos back in front of the free-text boxes that CmdNew raises.
    ''' </summary>
    Private Sub chkDocThroBank_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDocThroBank.CheckedChanged
        Try

            If chkDocThroBank.Checked = True Then
                txtbank_ac.Enabled = True
                CmdNew.Enabled = True
                icmbBank_Name.Enabled = True
                icmbBank_Branch.Enabled = True
                txtbank_ac.Select()
            Else
                txtbank_ac.Enabled = False
                CmdNew.Enabled = False
                txtbank_ac.Text = ""
                icmbBank_Name.Enabled = False
                icmbBank_Branch.Enabled = False
                TxtBank_name.Enabled = False
                TxtBank_Branch.Enabled = False
                icmbBank_Name.BringToFront()
                icmbBank_Branch.BringToFront()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows free-text boxes over the bank combos so that a bank and branch not in the lists can be
    ''' typed.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Try
            TxtBank_name.BringToFront()
            TxtBank_Branch.BringToFront()
            TxtBank_name.Visible = True
            TxtBank_Branch.Visible = True
            TxtBank_name.Enabled = True
            TxtBank_Branch.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The insurance text is only editable while insurance is ticked; unticking does not clear it.
    ''' </summary>
    Private Sub chkInsurance_covered_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInsurance_covered.CheckedChanged
        If chkInsurance_covered.Checked = True Then
            txtInsurancetext.Enabled = True
            txtInsurancetext.Select()
        Else
            txtInsurancetext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the panel values back to the current grid row once Validation passes. Only non-blank
    ''' fields overwrite columns 23, 24, 25, 27 and 28, so blanking a field keeps the earlier value,
    ''' while the insurance flag is always written as "Y" or "N".
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    CmdOk.Click
        Try
            If PanelBankDtl.Visible = True Then
                If (Not Validation()) Then
                    Exit Sub
                End If

                With FgrInvoice
                    If Strings.Trim(txtbank_ac.Text) <> "" Then
                        .TextMatrix(FgrInvoice.Row, 23) = Strings.Trim(txtbank_ac.Text)
                    End If
                    If Strings.Trim(icmbBank_Name.Text) <> "" Then
                        .TextMatrix(FgrInvoice.Row, 24) = Strings.Trim(icmbBank_Name.Text)
                    End If
                    If Strings.Trim(icmbBank_Name.Text) <> "" Then
                        .TextMatrix(FgrInvoice.Row, 25) = Strings.Trim(icmbBank_Branch.Text)
                    End If
                    .TextMatrix(FgrInvoice.Row, 26) = IIf(chkInsurance_covered.Checked = True, "Y", "N")
                    If Strings.Trim(txtInsurancetext.Text) <> "" Then
                        .TextMatrix(FgrInvoice.Row, 27) = Strings.Trim(txtInsurancetext.Text)
                    End If
                    If Strings.Trim(TxtRemarks.Text) <> "" Then
                        .TextMatrix(FgrInvoice.Row, 28) = Strings.Trim(TxtRemarks.Text)
                    End If

                    PanelBankDtl.Visible = False
                    Grp.Enabled = True
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' When cash discount entry is off, every key is swallowed, so the field cannot change by
    ''' typing.
    ''' </summary>
    Private Sub TxtCashDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCashDisc.KeyPress
        If UCase(gstrAllowCashDiscEntry) = "TRUE" Then
            AllowNumbersOnly(e)
            DoNotAllowDecimal(e)
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The helpers decide first, and then a minus sign is let through again, so a negative
    ''' whole-number freight can be typed.
    ''' </summary>
    Private Sub TxtFreight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFreight.KeyPress
        If UCase(gstrAllowFreightEntry) = "TRUE" Then
            AllowNumbersOnly(e)
            DoNotAllowDecimal(e)
            If e.KeyChar = "-" Then
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Typing in the customer type combo is handled the same way as picking an item.
    ''' </summary>
    Private Sub cmbCustType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustType.TextChanged
        cmbCustType_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Typing a customer name is handled the same way as picking one, so each keystroke clears the
    ''' grid.
    ''' </summary>
    Private Sub CmbCustName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.TextChanged
        CmbCustName_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the receivables adjustment screen for the current invoice. It only does so when no
    ''' adjustment exists for the document and the transaction date check passes for its year.
    ''' </summary>
    Private Sub CmdInvAdjs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdInvAdjs.Click
        Dim BusComm As BusServices.bsCommon
        Dim ObjBsMisc As BusServices.bsMiscelleanous
        Dim objBsUtil As Utilities.Utilities
        Dim GblDocId As String
        Dim oRs As FrmArap
        Dim objArapPass As New OrdProcPar
        ObjBsMisc = New BusServices.bsMiscelleanous
        oRs = New FrmArap
        BusComm = New BusServices.bsCommon
        GblDocId = ""
        objBsUtil = New Utilities.Utilities
        Dim lstr_Fy As String
        Try
            'Added for checking that document is not may adjusted
            'Check for last date of Transaction

            With FgrInvoice
                If ObjBsOrdProc.IsAdjusted(Strings.Trim(.TextMatrix(.Row, 0)), TranType, objArapPass, "") = False Then


                    ' The year is the four characters starting at position 9 of the document id in
                    ' column 0. The same slice is passed as AccLobID below.
                    lstr_Fy = Mid(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), 9, 4)
                    If ValidateLastTransactDate(lstr_Fy) = False Then
                        Exit Sub
                    End If


                    oRs.ViewArap = False
                    oRs.CallArapTrasaction = "IN"
                    'CallArapTrasaction "IN" for Invoice and "CR" for credit note
                    oRs.AccLobID = Mid(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), 9, 4)
                    oRs.AccountId = FgrInvoice.TextMatrix(FgrInvoice.Row, 3)
                    oRs.accountname = FgrInvoice.TextMatrix(FgrInvoice.Row, 4)
                    If gblnCashDiscCrNote = True Then
                        ' Val turns an empty or non-numeric cell into 0, so a blank amount column
                        ' sends an amount of zero.
                        oRs.AccAmount = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 40)) ' add amount in Object
                    Else
                        oRs.AccAmount = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6)) ' add amount in Object
                    End If
                    oRs.CallArapFromAmtOrDeduc = "Amount"
                    oRs.InvDocId = FgrInvoice.TextMatrix(FgrInvoice.Row, 0)
                    oRs.InvNo = FgrInvoice.TextMatrix(FgrInvoice.Row, 1)
                    oRs.InvDocDate = objBsUtil.returnAsDateType(FgrInvoice.TextMatrix(FgrInvoice.Row, 2))

                    ' The button is disabled before the modal dialog opens, which stops a second
                    ' adjustment of the same row. It stays disabled until EnterCell enables it
                    ' again.
                    CmdInvAdjs.Enabled = False
                    oRs.ShowDialog()
                Else
                    MsgBox("This invoice already has adjusted documents")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


        BusComm = Nothing
        objBsUtil = Nothing

    End Sub
    ''' <summary>
    ''' Allows whole numbers only, and refreshes the view button from the find permission on each
    ''' key.
    ''' </summary>
    Private Sub TxtNoOfInv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNoOfInv.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
        CmdView.Enabled = mblnCanFind
    End Sub

    ''' <summary>
    ''' Mirrors the cash discount into column 19 on every keystroke.
    ''' </summary>
    Private Sub TxtCashDisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDisc.TextChanged
        FgrInvoice.TextMatrix(FgrInvoice.Row, 19) = TxtCashDisc.Text
    End Sub

    ''' <summary>
    ''' Mirrors the freight into column 16 on every keystroke.
    ''' </summary>
    Private Sub TxtFreight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreight.TextChanged
        FgrInvoice.TextMatrix(FgrInvoice.Row, 16) = TxtFreight.Text
    End Sub

    ''' <summary>
    ''' Rejects a cash discount above the document value in column 6. Clearing the text fires
    ''' TextChanged, which also empties column 19. For example, a value of 1200 against a discount
    ''' of 1500 is cleared, while an equal value is kept.
    ''' </summary>
    Private Sub TxtCashDisc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCashDisc.Validated
        Dim BusDC As BusServices.bsRevDC
        BusDC = New BusServices.bsRevDC
        Dim objBsUtil As Utilities.Utilities
        objBsUtil = New Utilities.Utilities
        If Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6)) < Val(TxtCashDisc.Text) Then
            MsgBox("Cash Discount cannot be greater than document value.", MsgBoxStyle.Information, "MEESAGE")
            TxtCashDisc.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same rule as cash discount, with freight checked against column 6. Clearing the text also
    ''' empties column 16 through TextChanged.
    ''' </summary>
    Private Sub TxtFreight_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreight.Validated
        FgrInvoice.TextMatrix(FgrInvoice.Row, 16) = TxtFreight.Text
        If Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6)) < Val(TxtFreight.Text) Then
            MsgBox("Freight cannot be greater than document value.", MsgBoxStyle.Information, "MEESAGE")
            TxtFreight.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The overlay editors sit at fixed positions over cells, so they are hidden whenever the grid
    ''' scrolls.
    ''' </summary>
    Private Sub FgrInvoice_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrInvoice.Scroll
        HideControls()


        If mblnIsLoaded = False Then Exit Sub
        If FgrInvoice.Rows <= 1 Then Exit Sub
    End Sub


    ''' <summary>
    ''' Leaves reversal mode without reversing anything.
    ''' </summary>
    Private Sub cmdRevInvCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRevInvCancel.Click
        Try
            enableDisableControlsForInvReversal(False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Reverses the current dispatch document with the parameters built by setBsProperties and
    ''' shows the service's reply. It then clears the grid and hides every row editor, so the
    ''' reversed row cannot be edited further.
    ''' </summary>
    Private Sub cmdRevInvOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRevInvOK.Click
        Dim objBsRevDC As BusServices.bsRevDC
        objBsRevDC = New BusServices.bsRevDC
        Dim objRevDCPar As BusServices.WsRevDC.RevDC
        objRevDCPar = New BusServices.WsRevDC.RevDC

        Me.Cursor = Cursors.AppStarting

        Try
            ' The object created above is replaced by the one returned here.
            objRevDCPar = setBsProperties()
            MsgBox(objBsRevDC.ReverseDC(objRevDCPar), MsgBoxStyle.Information, "Message")
            FgrInvoice.Rows = 1
            TxtLrNo.Visible = False
            DtpLr.Visible = False
            TxtShiper.Visible = False
            CmbTransport.Visible = False
            TxtRoadPermit.Visible = False
            cmbRoadPermit.Visible = False
            TxtFreight.Visible = False
            TxtCashDisc.Visible = False
            txtCashDiscPer.Visible = False
            txtCSTDiscount.Visible = False
            BtnBankDtl.Enabled = False
            BtnRev.Enabled = False
            blnIsInEnterCell = True
            TxtVehicleNo.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objBsRevDC = Nothing
        objRevDCPar = Nothing
        ' The cursor and the reversal controls are restored after the Try block, so this happens
        ' whether the reversal succeeded or raised an error.
        Me.Cursor = Cursors.Default
        enableDisableControlsForInvReversal(False)
    End Sub


End Class

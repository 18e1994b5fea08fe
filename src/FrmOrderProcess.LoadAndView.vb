Imports BusServices
Imports BusServices.WsPackList.wspacklist
Imports BusServices.WsOrdProcess.OrdProcPar
Imports BusServices.WsLogistics.LrDocs
Imports BusServices.WsDCBilling.DcBilling
Imports BusServices.WsDateFilters
Imports BusServices.WsSalesOrder.SalesOrderHelp
Imports BusServices.WsCommon
Imports BusServices.WsReports
Imports BusServices.WsItemSold

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

#End Region
    'For tracking a Customer's/STN's Order to Packlist process

    'To contain the value of cash discount
    'To contain the value of freight
    ' Rights Related Changes

    'MenuCode

    ''' <summary>
    ''' Runs after the user confirms the save. It checks the date format and the transporter, closes
    ''' the grid editors, and refuses while the bank-details panel is open. It then writes the LR
    ''' details through UpdateLr and reloads the grid by calling CmdView_Click, so the saved values
    ''' show again.
    ''' </summary>
    Private Sub BtnSave_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BtnSave.Click

        ' Stops the save before any other check when the date format test fails. The False
        ' argument is passed through to the shared Main routine.
        If Not Main.isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        Dim objCommon As New bsCommon
        Dim StrMessCode As String = ""
        Try
            ' Both the combo text and a selected item are required. Typed text that matches no
            ' list entry leaves SelectedItem as Nothing and is rejected.
            If Me.CmbTransport.Text = "" Or Me.CmbTransport.SelectedItem Is Nothing Then
                MsgBox("Select Transporter Name.", MsgBoxStyle.Information, "Message")
                CmbTransport.Focus()
                Exit Sub
            End If

            Dim MyGrid = FgrInvoice
            ' Hides the editing controls floating over the grid before the bank-panel check, so an
            ' abandoned edit does not stay on screen.
            HideControls()
            If PanelBankDtl.Visible = True Then
                MsgBox("CLOSE BANK DETAILS FIRST.", MsgBoxStyle.Information, "MESSAGE")
                Exit Sub
            End If

            ' Row 0 of the grid is the header, so the save prompt appears only when at least one
            ' document row is listed. With only the header row the click does nothing after the
            ' checks.
            If MyGrid.Rows > 1 Then

                If (System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show("Are you sure to save LR Details?", "Save LR Details", _
            System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)) Then
                    ' UpdateLr runs only when no database transaction is already open. The
                    ' following CmdView_Click rebuilds the grid with the current filters and
                    ' re-enables the buttons.
                    If IsTransactionOn() = False Then
                        UpdateLr()
                        CmdView_Click(sender, e)
                    Else
                        MsgBox("Database connection already busy with other task.", MsgBoxStyle.Information, "MESSAGE")
                    End If

                Else
                    HideControls()
                End If

            End If
            MyGrid = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objCommon = Nothing
    End Sub

    ''' <summary>
    ''' Asks the report service for a dataset built from StrSql and writes it to StrFilePathName as
    ''' XML. It returns False, and writes no file, when the service returns Nothing. StrErrMess is
    ''' passed ByRef so the service's error text reaches the caller.
    ''' </summary>
    Public Function GetReportData(ByVal StrSql As String, _
   ByVal StrReportCode As String, _
   ByVal StrUserId As String, _
   ByVal StrFilePathName As String, _
   ByVal StrLocId As String, _
   ByRef StrErrMess As String) As Boolean
        Dim blnvalue As Boolean = True
        Dim objReports As New BusServices.wsReports.wsReports
        Dim dsData As New DataSet
        dsData = objReports.GetReportData(StrSql, StrReportCode, StrUserId, StrErrMess)
        If dsData Is Nothing Then
            blnvalue = False
        Else
            ' WriteSchema stores the table schema inside the file, so a reader can rebuild the
            ' column types and not just the text values.
            dsData.WriteXml(StrFilePathName, XmlWriteMode.WriteSchema)
            objReports = Nothing
        End If

        Return blnvalue
    End Function

    ''' <summary>
    ''' Hands control back to the main menu when this form closes by re-enabling its menus through
    ''' Main.EnableMenus.
    ''' </summary>
    Private Sub FrmOrderProcess_FormClosed _
    (ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Loads rights and parameter settings, then arranges the form for invoice or STN mode, then
    ''' fills the lists. The parameters must be read before the mode block, because the layout and
    ''' button captions depend on them.
    ''' </summary>
    Private Sub FrmOrderProcess_Load(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The rights flags are passed ByRef, so after this call mblnCanAdd through
            ' mblnCanPrint hold the user's rights for the menu item in strMnuItem.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, _
            mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            Dim blnParamValue As New bsMiscelleanous
            Dim strFile As String
            ' The file name is appended directly to the folder path, so gstrFilePath_IbisParameter
            ' must already end with a path separator.
            strFile = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Each setting is looked up by company, line of business and location code in the
            ' parameters file. Boolean fields are True only when the stored text is TRUE in any case,
            ' so a missing setting gives False.
            gstrInvOrderToPackListLobWise = UCase(blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInvOrderToPackListLobWise", strFile, "")) = "TRUE"
            gstrStnOrderToPackListLobWise = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSTNOrderToPackListLobWise", strFile, "")
            gstrInvoiceReversalAfterMonthClose = UCase(blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInvoiceReversalAfterMonthClose", strFile, "")) = "TRUE"
            gblnCustomerCitywise = UCase(blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", strFile, "")) = "TRUE"
            gstrIsProformaInvoice = UCase(blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIsProformaInvoice", strFile, "")) = "TRUE"
            gstrCashDiscountOn = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashDiscountOn", strFile, "")
            gstrPrintingCompCode = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strFile, "")
            gstrRoadPermitFromMaster = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRoadPermitFromMaster", strFile, "")
            gstrAllowCashDiscEntry = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowCashDiscEntry", strFile, "")

            gstrPrintUnadjustedInvoices = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintUnadjustedInvoices", strFile, "")

            gstrHideCashDiscinOrderProcess = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrHideCashDiscinOrderProcess", strFile, "")
            gstrInvoiceReversalAfterDayClose = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInvoiceReversalAfterDayClose", strFile, "")
            gstrExciseInvoice = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrExciseInvoice", strFile, "")
            gblnCommissionMenu = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCommissionMenu", strFile, "")
            gstrCashDisFixPerInOrderProcess = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashDisFixPerInOrderProcess", strFile, "")
            gblnAllowFixCashDiscPerInOrderProcess = UCase(blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAllowFixCashDiscPerInOrderProcess", strFile, "")) = "TRUE"
            gstrAllowFreightEntry = blnParamValue.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowFreightEntry", strFile, "")
            ' The grid is set up before any data is loaded into it.
            InitializeGrid()
            FillLob()
            BlnValue = False
            With Me
                ' Reasons are loaded only for invoices; STN mode never fills them.
                If TranType = "INV" Then
                    FillReasons()
                End If
                ' A sub-type containing G is treated like an STN. It gets the STN captions and
                ' location list even though TranType is INV.
                If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                    Me.CmdPrint.Text = "Invoice Print"
                    Me.cmdPrePrint.Text = "Invoice Pre-Print "
                    Me.BtnRev.Text = "Reverse Invoice"
                    Me.CmdView.Text = "View Invoices"
                    Me.ToolTip.SetToolTip(Me.CmdView, "Displays the Invoices of the selected Customer.")
                    Me.ToolTip.SetToolTip(Me.TxtNoOfInv, "Latest Invoices.")
                    Me.optAllDCInv.Text = "All"
                    Me.ToolTip.SetToolTip(Me.FgrInvoice, "Invoices.")
                    Me.ToolTip.SetToolTip(Me.CmbCustName, "Cust Name/ID ")
                    Me.Lbl.Text = "Customer Type"
                    Me.cmbCustType.Visible = True
                    Me.CmbCustName.ColumnWidth = "330;0;0;0"
                    Me.CmdView.Enabled = False
                    Me.lblcust.Visible = True
                    Me.CmdProformaInvoice.Visible = False
                    ' The print button is forced visible only for this one printing company code
                    ' read from the parameters.
                    If gstrPrintingCompCode = "MELVIVAN" Then CmdPrint.Visible = True
                ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                    Me.CmdPrint.Text = "STN Print"
                    Me.cmdPrePrint.Text = "STN Pre-Print"
                    Me.BtnRev.Text = "Reverse STN"
                    Me.Grp.Text = "Order Process(STN)"
                    Me.CmdView.Text = "View STNs"
                    Me.ToolTip.SetToolTip(Me.CmdView, "Displays the STNs of the selected Location.")
                    Me.ToolTip.SetToolTip(Me.TxtNoOfInv, "Latest STNs.")
                    Me.CmdView.Enabled = False
                    Me.ToolTip.SetToolTip(Me.FgrInvoice, "STNs")
                    Me.ToolTip.SetToolTip(Me.CmbCustName, "Location Name/ID ")
                    Me.CmbCustName.ColumnWidth = "300;0;0;0"
                    Me.Lbl.Text = "Location Code/Name"
                    Me.cmbCustType.Visible = False
                    Me.lblcust.Visible = False
                    ' The customer-type combo is hidden in STN mode, so the code and name combos
                    ' are moved onto the same row to use the space.
                    Me.cmbcustCode.SetBounds(132, 42, 140, 21)
                    Me.CmbCustName.SetBounds(278, 42, 375, 21)
                    ' When proforma invoicing is on, the proforma button appears and the pre-print
                    ' button is recaptioned. Otherwise the proforma button stays hidden.
                    If gstrIsProformaInvoice Then Me.CmdProformaInvoice.Visible = True : Me.cmdPrePrint.Text = "Proforma Invoice"
                    If Not gstrIsProformaInvoice Then Me.CmdProformaInvoice.Visible = False
                End If
                ' Centers the bank-details panel on the form. The division gives a Double, which
                ' is converted to an integer when assigned to Top and Left.
                Me.PanelBankDtl.Top = Me.Height / 2 - PanelBankDtl.Height / 2
                Me.PanelBankDtl.Left = Me.Width / 2 - PanelBankDtl.Width / 2
                FillTransporterAndRoadPermit()
            End With
            ' InitForm runs after the captions and layout are set. Print and pre-print are then
            ' disabled until a list has been viewed.
            InitForm()
            mblnOnlyDetails = False
            CmdPrint.Enabled = False
            cmdPrePrint.Enabled = False
            ' The product and commission tabs are taken out of the tab control at load, so only
            ' the remaining pages are shown.
            tabOrderProcess.TabPages.Remove(tpProduct)
            tabOrderProcess.TabPages.Remove(TabCommission)
            ' Both ends of the date range start at the login date.
            DtpFrom.Value = gStrLoginDate
            DtpTo.Value = gStrLoginDate
            CmdSaveTextFile.Enabled = False
            CmdProformaInvoice.Enabled = False
            Me.TxtShippers.Visible = False

            ' Invoice mode waits for a customer type before loading customers, while STN mode
            ' loads its locations at once, with a busy cursor meanwhile.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                FillCustType()
            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                Me.Cursor = Cursors.AppStarting
                GetStnCustomers()
                Me.Cursor = Cursors.Arrow
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Set outside the Try block, so the form counts as loaded even when a step above raised an
        ' error.
        mblnIsLoaded = True
    End Sub

    ''' <summary>
    ''' Changing the customer type clears the selected customer, empties the grid down to its header
    ''' and hides the editors. Customers are reloaded only for invoices with a non-blank type.
    ''' </summary>
    Private Sub cmbCustType_SelectedIndexChanged _
      (ByVal sender As Object, _
       ByVal e As System.EventArgs) _
       Handles cmbCustType.SelectedIndexChanged
        Try
            'to flush selected cust from combobox
            CmbCustName.Text = ""
            CmbCustName.SelectedIndex = -1
            If cmbCustType.SelectedItem IsNot Nothing Then
                If Trim(cmbCustType.Text) <> "" Then
                    If TranType = "INV" Then
                        GetAccCustomers()
                    End If

                    ' Setting Rows to 1 keeps only the header row, dropping documents listed for
                    ' the previous type.
                    FgrInvoice.Rows = 1
                    HideControls()
                Else
                    ' A blank type clears the customer list entirely, so a view without a type
                    ' searches all customers through the wildcard.
                    IsAnyBlank()
                    CmbCustName.Items.Clear()
                    FgrInvoice.Rows = 1
                    HideControls()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the filters from the selections and fills the grid through FillInvoices. It then
    ''' enables buttons by mode and rights and selects the first row so its editors appear. A blank
    ''' selection becomes the wildcard %, so an empty combo means all.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        'Character Limit When Displaying Invoice Number
        Dim InvNoCharLimit As Integer
        Dim objProc As New BusServices.WsOrdProcess.OrdProcPar
        Dim CustomerCode As String
        Dim CustomerType As String
        Dim StrCustmerCode As String
        Try

            Me.Cursor = Cursors.AppStarting
            With Me
                If Trim(CmbLob.Text) <> "" Then
                    ' Despite its name, CustomerCode holds the second column of the selected
                    ' business line. It is % when no business line is chosen.
                    CustomerCode = CmbLob.SelectedItem.col2
                Else
                    CustomerCode = "%"
                End If
                ' In STN mode a view needs either a location or a count of latest documents.
                ' Without both it stops with a message.
                If TranType = "STN" And Trim(TxtNoOfInv.Text) = "" And Trim(CmbCustName.Text) = "" Then
                    MsgBox("Select Customer name.", MsgBoxStyle.Information, "MESSAGE")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Trim(CmbCustName.Text) <> "" And CmbCustName.SelectedItem IsNot Nothing Then
                    ' The customer or location code is taken from the third column of the selected
                    ' combo item.
                    StrCustmerCode = CmbCustName.SelectedItem.COL3
                Else
                    StrCustmerCode = "%"
                End If
                If Trim(TxtNoOfInv.Text) <> "" Then
                    ' Val reads leading digits only, so "25x" becomes 25 and non-numeric text
                    ' becomes 0. A blank box leaves the limit at 0.
                    InvNoCharLimit = Val(Trim(TxtNoOfInv.Text))
                End If
                ' To resolve the issue of maximum column length while printing all invoices report

                If Val(InvNoCharLimit) >= 152 Then

                    MsgBox("Number Should be Less Than 151.", MsgBoxStyle.Information, "Message")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' In STN mode the type filter is an empty string, while in INV mode a blank type
                ' becomes %.
                If Trim(cmbCustType.Text) <> "" Then
                    CustomerType = cmbCustType.SelectedItem.COL2
                ElseIf TranType = "STN" Then
                    CustomerType = ""
                ElseIf TranType = "INV" Then
                    CustomerType = "%"
                End If
                HideControls()
                blnIsInEnterCell = True
                ' The pending option is passed as a Boolean. True asks FillInvoices for pending
                ' documents only, False for all of them.
                FillInvoices(StrCustmerCode, _
                                 InvNoCharLimit, _
                                 IIf(Me.optPendingDC.Checked = True, True, False), CustomerCode, CustomerType)
            End With
            If Trim(objProc.ErrorMessage) <> "" Then
                MsgBox(objProc.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                objProc = Nothing
            End If
            ' Clears the remembered row selection, since the grid has just been rebuilt.
            RowSel = 0
            objProc = Nothing
            ' At the HDOF location the adjustment and attachment buttons are always disabled after
            ' a view.
            If gStrLocCode = "HDOF" Then
                CmdInvAdjs.Enabled = False
                CmdAttach.Enabled = False
                cmdAttachDBNote.Enabled = False
            End If
            ' Every action is enabled first. In invoice mode the lines below then narrow them to
            ' the user's delete, save and print rights.
            BtnSave.Enabled = True
            CmdPrint.Enabled = True
            cmdPrePrint.Enabled = True
            CmdSaveTextFile.Enabled = True
            CmdProformaInvoice.Enabled = True
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                BtnRev.Enabled = mblnCanDelete
                BtnSave.Enabled = mblnCanSave
                CmdPrint.Enabled = mblnCanPrint
                cmdPrePrint.Enabled = mblnCanPrint
                CmdCommission.Enabled = True
            End If
            ' Places the editors on the current row, and runs the row-entry logic when at least
            ' one document row exists.
            If FgrInvoice.Row > 0 Then VerticallyAlignAllControlsonGrid()
            If FgrInvoice.Rows >= 2 Then FgrInvoice_EnterCell(sender, e)
            ' When the excise setting is the text TRUE, in any letter case, the issue-update
            ' button replaces the bank-details button.
            If UCase(gstrExciseInvoice) = "TRUE" Then
                Me.BtnUpdateIssue.Visible = True
                Me.BtnBankDtl.Visible = False
            Else
                Me.BtnUpdateIssue.Visible = False
                Me.BtnBankDtl.Visible = True
            End If
            ' The stored text setting, TRUE in any case, decides the commission button in every
            ' mode and overrides the earlier invoice-mode value.
            If UCase(gblnCommissionMenu) = "TRUE" Then
                CmdCommission.Enabled = True
            Else
                CmdCommission.Enabled = False
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Moves the editors over the selected grid row and decides which fields may be edited.
    ''' Transport fields are shown unless the sub-type is RT. Amount fields are shown only while the
    ''' row's stored value is blank or zero and the document is not yet adjusted. Errors are
    ''' rethrown to the caller.
    ''' </summary>
    Private Sub ShowControls()
        Dim objDayEnd As New bsOrderProcess
        Dim objPara As New WsOrdProcess.OrdProcPar
        Try
            ' Row positions are in twips, and dividing by 15 gives pixels to compare with the grid
            ' height. For example, RowPos 3000 plus RowHeight 300 gives 3300 / 15 = 220, so the
            ' editors show when the grid is taller than 220 pixels.
            If FgrInvoice.RowIsVisible(FgrInvoice.Row) = True Then
                If (FgrInvoice.RowPos(FgrInvoice.Row) + FgrInvoice.RowHeight(FgrInvoice.Row)) / 15 < Me.FgrInvoice.Height Then
                    HorizontallyAlignAllControlsOnGrid()
                    Me.DtpLr.Enabled = True
                    ' In STN-style mode the road permit is typed in a text box when the setting is
                    ' FALSE, or chosen from a master list otherwise. The discount fields are
                    ' always hidden and the vehicle number is shown.
                    If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                        If UCase(gstrRoadPermitFromMaster) = "FALSE" Then
                            Me.TxtRoadPermit.Visible = True
                            cmbRoadPermit.Visible = False
                        Else
                            Me.TxtRoadPermit.Visible = False
                            cmbRoadPermit.Visible = True
                        End If
                        Me.TxtCashDisc.Visible = False
                        Me.txtCashDiscPer.Visible = False
                        Me.txtCSTDiscount.Visible = False
                        Me.TxtVehicleNo.Visible = True
                    Else
                        ' Sub-type RT hides every transport and discount field, so nothing on the
                        ' row can be edited.
                        If TranType = "INV" And gstrSubTranType = "RT" Then
                            Me.TxtCashDisc.Visible = False
                            Me.txtCashDiscPer.Visible = False
                            Me.txtCSTDiscount.Visible = False
                            Me.TxtLrNo.Visible = False
                            Me.DtpLr.Visible = False
                            Me.TxtFreight.Visible = False
                            Me.TxtShiper.Visible = False
                            CmbTransport.Visible = False
                        Else
                            ' Fills column 20 blanks from StrCashDisc only when the text box is
                            ' empty, so a value the user already typed is kept. A non-zero value
                            ' in the column hides the box.
                            If Me.TxtCashDisc.Visible = True Then
                                If Trim(FgrInvoice.TextMatrix(FgrInvoice.Row, 20)) = "" Or Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 20)) = "0" Then
                                    If Trim(Me.TxtCashDisc.Text) = "" Then
                                        Me.TxtCashDisc.Text = StrCashDisc
                                    End If
                                Else
                                    Me.TxtCashDisc.Visible = False
                                End If
                            End If
                        End If

                    End If
                    ' The same rule as for column 20, applied to freight with column 16 and the
                    ' StrFreight default.
                    If Me.TxtFreight.Visible = True Then
                        If Trim(FgrInvoice.TextMatrix(FgrInvoice.Row, 16)) = "" Or Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 16)) = "0" Then
                            If Trim(Me.TxtFreight.Text) = "" Then
                                Me.TxtFreight.Text = StrFreight
                            End If
                        Else
                            Me.TxtFreight.Visible = False
                        End If
                    End If

                    If TranType = "INV" And gstrSubTranType = "RT" Then
                    Else
                        TxtLrNo.Visible = True
                        TxtLrNo.Focus()
                        DtpLr.Visible = True
                        TxtShiper.Visible = True
                        CmbTransport.Visible = True
                        ' This replaces the freight visibility decided above. Freight stays
                        ' editable only while column 17 of the row is zero.
                        TxtFreight.Visible = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 17)) = "0"
                    End If

                    ' For plain invoices the cash-discount boxes depend on column 20 and the CST
                    ' box on column 33. Each is editable only while its column reads zero.
                    If TranType <> "STN" And gstrSubTranType.Contains("G") = False And gstrSubTranType <> "RT" Then
                        TxtCashDisc.Visible = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 20)) = "0"
                        txtCashDiscPer.Visible = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 20)) = "0"
                        Me.txtCSTDiscount.Visible = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 33)) = "0"
                        ' Cash discount and freight are entered only once

                        If (objDayEnd.IsAdjusted(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), TranType, objPara, "")) Then

                            Me.TxtCashDisc.Visible = False
                            Me.txtCSTDiscount.Visible = False
                            Me.txtCashDiscPer.Visible = False
                            Me.TxtFreight.Visible = False

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Rethrows the message with the form's type name and the failing method's name,
            ' leaving the caller's handler to display it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
End Class

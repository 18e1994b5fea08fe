Imports BusServices
Imports System.Data.SqlClient
Imports Utilities
Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the selected row against the month and day rules after the user confirms. A transfer
    ''' is then reversed at once through bsRevDC, while an invoice only opens the reason panel. A
    ''' successful transfer reversal clears the list and hides the editors.
    ''' </summary>
    Private Sub BtnRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRev.Click

        ' Used to turn the date text in grid column 2 into a date for both checks.
        Dim objUtils As New Utilities.Utilities
        'This Event Is Used To Reverse Invoice If Invoice Is Of Current Month And Is Not Adjusted

        Try
            Dim ObjRevDc As New bsRevDC
            Dim StrInvNo As String
            Me.Cursor = Cursors.AppStarting

            StrInvNo = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 0)
            ' In details-only mode the click falls through to the end, where only the cursor is
            ' reset.
            If mblnOnlyDetails = True Then
            Else
                ' The confirmation wording is chosen by TranType, and the message shows the
                ' document number from column 1 rather than the id.
                If MsgBox(IIf(TranType = "INV", "Invoice", "STN") & " No. - " & FgrInvoice.get_TextMatrix(FgrInvoice.Row, 1) & "  will be reversed. Continue ", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.AppStarting

                    If UCase(gstrInvoiceReversalAfterMonthClose) <> "TRUE" Then
                        ' Mid is 1-based, so four characters are taken from position 9 of the
                        ' document id. For example, ABCDEFGH5678Z passes 5678 along with the login
                        ' date, the parsed document date and the location.
                        If ObjRevDc.IsInvCurrentMonth(gStrLoginDate, objUtils.returnAsDateType(FgrInvoice.get_TextMatrix(FgrInvoice.Row, 2)), Mid(FgrInvoice.get_TextMatrix(FgrInvoice.Row, 0), 9, 4), gStrLocCode) <> True Then
                            MsgBox("Invoice Not Of Current Month", MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    ' Only invoices get the same-day rule; transfers pass straight on. An invoice
                    ' dated one day before the login date gives a DateDiff of -1 and is refused.
                    If UCase(gstrInvoiceReversalAfterDayClose) <> "TRUE" And TranType = "INV" Then
                        If DateDiff(DateInterval.Day, gStrLoginDate, objUtils.returnAsDateType(FgrInvoice.get_TextMatrix(FgrInvoice.Row, 2))) <> 0 Then
                            MsgBox("Invoice Date and Login Date is different " & vbCrLf & "Can't Reverse Invoice of Previous Day", MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    Dim objRev As New WsRevDC.RevDC
                    ' Filled from the current grid row and session values before the branch, so
                    ' the invoice path builds it and then drops it.
                    objRev = setBsProperties()
                    Dim StrMsg As String
                    StrMsg = ""
                    Dim ObjOrdPar As New WsOrdProcess.OrdProcPar

                    ' Invoices are not reversed here. The reason panel is opened and the other
                    ' controls are locked, and setBsProperties takes Reason_ID from cmbReason,
                    ' which that panel holds.
                    If TranType = "INV" Then
                        enableDisableControlsForInvReversal(True)
                        objRev = Nothing
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        ' The service returns a text result that decides success below.
                        StrMsg = ObjRevDc.ReverseDC(objRev)
                    End If

                    ' An empty reply, or a reply containing the word checked here, counts as
                    ' success. Any other text is shown to the user as a critical message and the
                    ' list is kept.
                    If StrMsg = "" Or StrMsg.Contains("Sucessfully") Then
                        MsgBox("Reverse Completed Successfully", MsgBoxStyle.Information, "Message")

                        ' Setting Rows to 1 leaves only the header row, so no document stays
                        ' selected. The per-row editors are hidden and Bank Details and Reverse
                        ' are disabled to match.
                        FgrInvoice.Rows = 1
                        TxtLrNo.Visible = False
                        DtpLr.Visible = False
                        TxtShiper.Visible = False
                        CmbTransport.Visible = False
                        BtnBankDtl.Enabled = False
                        BtnRev.Enabled = False
                        blnIsInEnterCell = False
                        TxtRoadPermit.Visible = False
                        cmbRoadPermit.Visible = False
                        TxtFreight.Visible = False
                        TxtCashDisc.Visible = False
                        txtCashDiscPer.Visible = False
                        txtCSTDiscount.Visible = False
                        TxtVehicleNo.Visible = False

                    Else
                        MsgBox(StrMsg, MsgBoxStyle.Critical, "Message")
                    End If
                    objRev = Nothing

                End If
            End If

            ObjRevDc = Nothing

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any failure, including one rethrown by setBsProperties, ends here as a message box.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Passing True shows the reason panel on top and disables printing, saving, details,
    ''' adjustments and both filter groups, so the selection cannot change while a reason is
    ''' pending. False undoes every one of these settings, because each control simply receives Not
    ''' blnShow.
    ''' </summary>
    Private Sub enableDisableControlsForInvReversal(ByVal blnShow As Boolean)
        Try
            grpReverseInvoice.Visible = blnShow
            grpReverseInvoice.BringToFront()
            CmdSaveTextFile.Enabled = Not blnShow
            CmdPrint.Enabled = Not blnShow
            cmdPrePrint.Enabled = Not blnShow
            BtnSave.Enabled = Not blnShow
            CmdInvAdjs.Enabled = Not blnShow
            CmdInvDtls.Enabled = Not blnShow
            ChkPrintAll.Enabled = Not blnShow
            Grp.Enabled = Not blnShow
            GrpStnExcise.Enabled = Not blnShow

        Catch ex As Exception
            ' Rethrown with the form type and failing method name appended, so the caller's
            ' message box shows where it failed.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the reversal request from session globals and the current grid row. The sub type is
    ''' IN for ordinary invoices, GN for GN invoices and ST for transfers. For invoices, Reason_ID
    ''' comes from the reason combo, or is empty when nothing is selected.
    ''' </summary>
    Private Function setBsProperties() As WsRevDC.RevDC
        'This function sets values in bs properies for calling invoice reversal function
        Try
            setBsProperties = New WsRevDC.RevDC

            setBsProperties.companyID = gStrCompCode
            setBsProperties.LOB = gStrLOBCode
            setBsProperties.locationID = gStrLocCode
            setBsProperties.YearID = gStrLOBYear
            setBsProperties.UserId = gstrUserId
            setBsProperties.LoginDate = gStrLoginDate
            ' Both branches read the second column of the selected line of business. With nothing
            ' selected, this throws and is rethrown as an ApplicationException.
            setBsProperties.mstrLob = IIf(TranType = "INV", CmbLob.SelectedItem.col2, CmbLob.SelectedItem.col2)
            setBsProperties.STNINV_AccId = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 3)
            setBsProperties.STNINV_DocId = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 0)
            setBsProperties.STNINV_DocNo = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 1)
            ' Date and value are copied as the grid's text, unparsed.
            setBsProperties.STNINV_InvDate = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 2)
            setBsProperties.STNINV_InvValue = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 6)
            If TranType = "INV" And gstrSubTranType <> "GN" Then
                setBsProperties.STNINV_SubTranType = "IN"
                ' SelectedIndex of -1 means no reason was picked, and an empty Reason_ID is sent
                ' rather than failing.
                If ((cmbReason.SelectedIndex <> -1)) Then
                    setBsProperties.Reason_ID = cmbReason.SelectedItem.cOL2
                Else
                    setBsProperties.Reason_ID = ""
                End If
            ElseIf TranType = "INV" And gstrSubTranType = "GN" Then
                setBsProperties.STNINV_SubTranType = "GN"
                If ((cmbReason.SelectedIndex <> -1)) Then
                    setBsProperties.Reason_ID = cmbReason.SelectedItem.cOL2
                Else
                    setBsProperties.Reason_ID = ""
                End If
            End If

            ' Transfers get no Reason_ID. A TranType other than INV or STN leaves the sub type
            ' unset.
            If TranType = "STN" Then setBsProperties.STNINV_SubTranType = "ST"
            setBsProperties.STNINV_TranType = TranType

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Works only for invoices. If the document has no attachments yet, the last transaction date
    ''' for the selected line of business is checked first, except for the CM sub type, and then
    ''' AttachDoc is called. An already attached invoice only gets a notice.
    ''' </summary>
    Private Sub CmdAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAttach.Click
        Dim objBsComm As New bsCommon
        Try

            Dim StrPrd As String

            'if selected tran is invoice only then it makes it work, otherwise it will just be ignored
            If TranType = "INV" Then

                Me.Cursor = Cursors.AppStarting
                Dim objMisc As New bsMiscelleanous
                Dim objOrdParam As New WsOrdProcess.OrdProcPar

                ' The parameter object is created fresh for this single check.
                If Not ObjBsOrdProc.IsAttached(Trim(StrInvStn_DocId), TranType, objOrdParam) Then
                    If gstrSubTranType <> "CM" Then
                        StrPrd = CmbLob.SelectedItem.col2
                        ' A failed date check stops the attach here.
                        If Not ValidateLastTransactDate(StrPrd) Then Me.Cursor = Cursors.Default : Exit Sub
                    End If
                    AttachDoc(False, False)
                Else
                    MsgBox("This invoice already has attached documents")
                End If
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
        ' Reset outside the Try so the cursor returns to normal after both success and error.
        Me.Cursor = Cursors.Default
        objBsComm = Nothing
    End Sub
    ''' <summary>
    ''' With no line of business selected, View keeps its state. An empty first column disables it,
    ''' and otherwise it follows mblnCanFind.
    ''' </summary>
    Private Sub TxtNoOfInv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNoOfInv.TextChanged
        If CmbLob.SelectedItem Is Nothing Then Exit Sub
        If CmbLob.SelectedItem.col1 = "" Then
            CmdView.Enabled = False
        Else
            CmdView.Enabled = mblnCanFind
        End If
    End Sub
    Private Sub FrmOrderProcess_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub
    ''' <summary>
    ''' An empty customer type empties the customer list. Printing is disabled on every validation,
    ''' whether or not the type changed.
    ''' </summary>
    Private Sub cmbCustType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustType.Validated
        If cmbCustType.SelectedItem Is Nothing Then
            CmbCustName.Items.Clear()
        End If
        CmdPrint.Enabled = False
        cmdPrePrint.Enabled = False
    End Sub

    ''' <summary>
    ''' Acts only when the line-of-business combo has both text and a selection. It reloads the
    ''' customer source for the current transaction kind, then clears the list, hides the editors
    ''' and resets View.
    ''' </summary>
    Private Sub CmbLob_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLob.Validated
        Try
            If CmbLob Is Nothing = False And Trim(CmbLob.Text) <> "" And Not CmbLob.SelectedIndex = -1 Then
                ' Ordinary invoices load customer types. Transfers and invoices whose sub type
                ' contains G load transfer customers instead, and the two conditions never both
                ' hold.
                If TranType = "INV" And Not gstrSubTranType.Contains("G") Then
                    FillCustType()
                ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                    Me.Cursor = Cursors.AppStarting
                    GetStnCustomers()
                    Me.Cursor = Cursors.Arrow
                End If

                ' After the customer source changes, the blank check runs and the old results are
                ' discarded so they cannot be acted on.
                IsAnyBlank()
                FgrInvoice.Rows = 1
                HideControls()
                CmdView.Enabled = mblnCanFind
            Else

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub



    ''' <summary>
    ''' Row 0 is the header, so a click with no data row selected is ignored. The header labels are
    ''' filled from the selected row, three datasets are fetched for the document id, the product
    ''' grid is filled when the main set has rows, and the screen then switches to the product tab
    ''' alone.
    ''' </summary>
    Private Sub CmdInvDtls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInvDtls.Click
        Try
            If FgrInvoice.Row = 0 Then Exit Sub
            Dim strInvNo As String = CType(Me.FgrInvoice.get_TextMatrix(FgrInvoice.Row, 0), String)
            If strInvNo = "" Then
                MsgBox("Invoice No Has Not Been Selected.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            txtDocFreight.Text = ""
            TxtShippers.Visible = False
            LblInvNo.Text = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 1)
            LblInvDate.Text = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 2)
            LblCustomer.Text = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 4)
            ' Shippers come from grid column 12.
            LblShippers.Text = FgrInvoice.get_TextMatrix(FgrInvoice.Row, 12)

            Dim objOrdProc As bsOrderProcess
            objOrdProc = New bsOrderProcess
            Dim objOrderDs2 As New System.Data.DataSet
            Dim objOrderDs As New System.Data.DataSet
            Dim objOrderDs1 As New System.Data.DataSet
            ' The returned set is the main product data. The two extra sets travel with it into
            ' Fill_ProdDetGrd.
            objOrderDs = objOrdProc.GetInvoiceDetails(gStrCompCode, gStrLocCode, gStrLOBCode, strInvNo, objOrderDs1, objOrderDs2)
            ' Headings are reset before filling, so rows left over from an earlier document are
            ' removed.
            SetGrdHeading()

            If TranType = "INV" And Not gstrSubTranType.Contains("G") Then
                LblHeading.Text = "Sales Invoice"
                LblInvStnNo.Text = "Invoice No:"
                LblInvSTNDate.Text = "Invoice Date:"
                LblCustLocName.Text = "Customer Name:"
            End If
            ' Transfers and G-type invoices use the transfer wording. For any other TranType
            ' neither block runs, and the labels keep their earlier text.
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                LblHeading.Text = "STN Transfer"
                LblInvStnNo.Text = "STN No:"
                LblInvSTNDate.Text = "STN Date:"
                LblCustLocName.Text = "Location Name:"
            End If
            ' An empty first table leaves all three grids with only their header rows.
            If objOrderDs.Tables(0).Rows.Count > 0 Then
                'Calling Fill Product Details Grd to Fill Product Details
                Fill_ProdDetGrd(objOrderDs, objOrderDs1, objOrderDs2)
            Else
            End If
            objOrdProc = Nothing

            ' Placed at the top-left so the product panel fills its tab.
            GrpProductRateDet.Top = 0
            GrpProductRateDet.Left = 0
            ' The product tab is added before the others are removed, so the control always has at
            ' least one page.
            tabOrderProcess.TabPages.Add(tpProduct)
            tabOrderProcess.SelectedTab = tpProduct
            tabOrderProcess.TabPages.Remove(tpInvoice)
            tabOrderProcess.TabPages.Remove(TabCommission)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Every grid is cut back to its header row, and its captions, widths and alignments are set.
    ''' </summary>
    Private Sub SetGrdHeading()
        'This Subrutine Is Used To Set Heading For All The Flexgrids On Form
        ' ----  Bind Product Details Grid------
        GrdProductDetails.Rows = 1
        ' Product grid has 14 columns. Column 0 is a narrow selector column and 1 and 2 get zero
        ' width, so they are hidden, while 3 to 13 carry the captions below.
        GrdProductDetails.Cols = 14

        GrdProductDetails.set_TextMatrix(0, 3, "Product Code")
        GrdProductDetails.set_TextMatrix(0, 4, "Product Name")
        GrdProductDetails.set_TextMatrix(0, 5, "UOM")
        GrdProductDetails.set_TextMatrix(0, 6, "Team")
        GrdProductDetails.set_TextMatrix(0, 7, "BatchNo")
        GrdProductDetails.set_TextMatrix(0, 8, "Mfg Date")
        GrdProductDetails.set_TextMatrix(0, 9, "Exp Date")
        GrdProductDetails.set_TextMatrix(0, 10, "Billed Qty")
        GrdProductDetails.set_TextMatrix(0, 11, "Free Qty")
        GrdProductDetails.set_TextMatrix(0, 12, "Rate")
        GrdProductDetails.set_TextMatrix(0, 13, "ShipperNo")

        GrdProductDetails.set_ColWidth(0, 250)
        ' Zero width hides a column without removing its cells, so the column numbering stays
        ' fixed.
        GrdProductDetails.set_ColWidth(2, 0)
        GrdProductDetails.set_ColWidth(1, 0)
        ' Widths are in twips, the unit MSFlexGrid uses.
        GrdProductDetails.set_ColWidth(3, 1200)
        GrdProductDetails.set_ColWidth(4, 2500)
        GrdProductDetails.set_ColWidth(5, 800)
        GrdProductDetails.set_ColWidth(6, 1200)
        GrdProductDetails.set_ColWidth(7, 1600)
        GrdProductDetails.set_ColWidth(8, 1200)
        GrdProductDetails.set_ColWidth(9, 1200)
        GrdProductDetails.set_ColWidth(10, 1200)
        GrdProductDetails.set_ColWidth(11, 1000)
        GrdProductDetails.set_ColWidth(12, 1200)
        GrdProductDetails.set_ColWidth(13, 1200)

        GrdProductDetails.set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(6, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdProductDetails.set_ColAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        ' Quantity, rate and shipper columns are right-aligned; the text columns before them are
        ' left-aligned.
        GrdProductDetails.set_ColAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        GrdProductDetails.set_ColAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        GrdProductDetails.set_ColAlignment(12, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        GrdProductDetails.set_ColAlignment(13, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

        ' ----  Bind Tax Details Grid------
        GrdTaxDetails.Rows = 1
        ' Tax grid has 5 columns: a blank narrow column 0, then name, percent, value and effect.
        ' Percent and effect are centred.
        GrdTaxDetails.Cols = 5


        GrdTaxDetails.set_TextMatrix(0, 1, "Name")
        GrdTaxDetails.set_TextMatrix(0, 2, "%")
        GrdTaxDetails.set_TextMatrix(0, 3, "Value")
        GrdTaxDetails.set_TextMatrix(0, 4, "Effect")

        GrdTaxDetails.set_ColWidth(0, 250)
        GrdTaxDetails.set_ColWidth(1, 2500)
        GrdTaxDetails.set_ColWidth(2, 800)
        GrdTaxDetails.set_ColWidth(3, 2000)
        GrdTaxDetails.set_ColWidth(4, 800)

        GrdTaxDetails.set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdTaxDetails.set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignCenterTop)
        GrdTaxDetails.set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        GrdTaxDetails.set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignCenterTop)

        ' ----  Bind Adjusted Amount Details Grid------
        GrdAdjusted.Rows = 1
        ' Adjustment grid has 5 columns: a blank narrow column 0, then adjusted by, document
        ' number, document date and a right-aligned amount.
        GrdAdjusted.Cols = 5

        GrdAdjusted.set_TextMatrix(0, 1, "AdjBy")
        GrdAdjusted.set_TextMatrix(0, 2, "DocNo")
        GrdAdjusted.set_TextMatrix(0, 3, "DocDate")
        GrdAdjusted.set_TextMatrix(0, 4, "Amount")

        GrdAdjusted.set_ColWidth(0, 250)
        GrdAdjusted.set_ColWidth(1, 1000)
        GrdAdjusted.set_ColWidth(2, 1500)
        GrdAdjusted.set_ColWidth(3, 1000)
        GrdAdjusted.set_ColWidth(4, 2500)

        GrdAdjusted.set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdAdjusted.set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdAdjusted.set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
        GrdAdjusted.set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
    End Sub
End Class

Imports System.Data.SqlClient
Imports Utilities
Imports BusServices
Imports System.xml
Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    Private Sub FrmOrderEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Passes the form and its mblnCan permission flags together; AddState later reads
            ' mblnCanFind, so Find is enabled only when that flag is True.
            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, _
                             mblnCanEdit, mblnCanSave, mblnCanFind, _
                             mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' The order grid starts out disabled when the form opens; nothing else in this handler
            ' turns it back on.
            grdOrder.Enabled = False
            Dim objbsMiscelleanous As New bsMiscelleanous
            ' Every setting is looked up by company, line of business and location in the same
            ' IbisParameters.xml file, with an empty final argument, and stored in globals that
            ' other code also reads. Some globals are later compared as text with UCase(...) =
            ' "TRUE", others directly with True; those are True only when their text is TRUE in any
            ' case.
            gstrIsProformaInvoice = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIsProformaInvoice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnInvProdCategoryRequired = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnInvProdCategoryRequired", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrCashTradeDiscCustwise = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashTradeDiscCustwise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrTerritoryMandatory = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrTerritoryMandatory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrFSOInOrderEntry = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFSOInOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrLastMarketingAttribute = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLastMarketingAttribute", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrPacklistAcrossLOB = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPacklistAcrossLOB", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrChqAmtInOrderEntry = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChqAmtInOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnIsChequeNoVisible = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsChequeNoVisible", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrCategoryType = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCategoryType", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrInvProdCategory = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInvProdCategory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrTaxOnProductCategory = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrTaxOnProductCategory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnCustomerCitywise = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrCashDiscAtOrderEntry = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashDiscAtOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrValidateDispatchLimit = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrValidateDispatchLimit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnIsShowSTNTypeInOrderEntry = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsShowSTNTypeInOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowDecimalInQty = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowhundredpercentInFreeQty = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowhundredpercentInFreeQty", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrDisplayOrderValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrDisplayOrderValue", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnBlockOrderIfLRPending = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnBlockOrderIfLRPending", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrInstitutionLobs = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInstitutionLobs", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnPopupforDD = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPopupforDD", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrApprovalMandatoryFreeLimit = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalMandatoryFreeLimit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrBillToAgency = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBillToAgency", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnIsChequeMandatoryForOrder = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsChequeMandatoryForOrder", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrChequeNoLength = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChequeNoLength", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrCustomerBasedDoctor = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCustomerBasedDoctor", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAdditionalDisc = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAdditionalDisc", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrCreditDays = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCreditDays", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblncheckDLNoExpired = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblncheckDLNoExpired", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnCashDiscEditableAtOrderEntry = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCashDiscEditableAtOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrDoctorListOnOrderDetails = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrDoctorListOnOrderDetails", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrLastDayOfMonthCheckServerDateORLoginDate = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLastDayOfMonthCheckServerDateORLoginDate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrFillAlllocationInSTN = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFillAlllocationInSTN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrFreeQtyforStn = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyforStn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            ' Sets the column counts, widths, headings and alignment of both grids before LoadForm
            ' runs and before the editor controls are placed.
            flxSettingLoad()
            LoadForm()

            ' Fixed positions for the editor controls: all sit at Top 109, and from left to right
            ' they run free quantity (407), quantity (487), delivery date (715) and special price
            ' (863).
            CmbProduct.Top = 109
            TxtQty.Top = 109
            TxtFreeQty.Top = 109
            TxtSpPrice.Top = 109
            DtpDelDate.Top = 109
            TxtQty.Left = 487
            TxtFreeQty.Left = 407
            TxtSpPrice.Left = 863
            DtpDelDate.Left = 715

            ' Stock transfers and invoices whose sub-type contains "G" share the
            ' location-to-location layout. Because "Or" and "And" don't short-circuit,
            ' gstrSubTranType.Contains is evaluated even when TranType is "STN", so
            ' gstrSubTranType must not be Nothing here.
            If (TranType = "STN") Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                lblDestination.Text = "Loc Code / Name"
                GrpMain.Enabled = True

                ' The octroi option stays disabled on the transfer layout.
                chkOctroi.Enabled = False

                ToolTipOrderEntry.SetToolTip(CmbCustName, "Location Name")

                CmdGetProducts.Enabled = True
                CmbProdCategory.Enabled = True

                ' Compared directly with True, so the setting must convert to a Boolean. A True
                ' value shows the proforma customer selector.
                If gstrIsProformaInvoice = True Then
                    cmbPfCustName.Visible = True
                    lblPCustName.Visible = True
                Else
                    cmbPfCustName.Visible = False
                    lblPCustName.Visible = False
                End If
                ' Doctor, institution and FSO controls are hidden for transfers. The FSO check
                ' further down runs later and shows lblFSO and cmbFSO again for TranType "INV"
                ' when gstrFSOInOrderEntry is TRUE.
                lblDoctor.Visible = False
                cmbDoctor.Visible = False
                chkInst.Visible = False
                lblFSO.Visible = False
                cmbFSO.Visible = False
                ' The service and sale STN checkboxes are only ever made visible here; this
                ' handler never hides them.
                If UCase(gblnIsShowSTNTypeInOrderEntry) = "TRUE" Then
                    ChkIsServiceSTN.Visible = True
                    ChkIsSaleSTN.Visible = True
                    Label5.Visible = True
                End If

            ElseIf TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
                ' A plain customer invoice: its sub-type doesn't contain "G". Any TranType other
                ' than STN or INV matches neither branch and keeps the designer's labels and
                ' visibility.
                lblDestination.Text = "Cust Code / Name"
                GrpMain.Enabled = True
                ToolTipOrderEntry.SetToolTip(CmbCustName, "Customer Name")
                cmbPfCustName.Visible = False
                lblPCustName.Visible = False
                ' The cash-discount checkbox appears only when customer-wise cash/trade discount
                ' is switched on.
                If UCase(gstrCashTradeDiscCustwise) = "TRUE" Then
                    chkCashDisc.Visible = True
                Else
                    chkCashDisc.Visible = False
                End If

                ' The cash-discount box and its label are shown or hidden together.
                If UCase(gstrCashDiscAtOrderEntry) = "TRUE" Then
                    txtCashDisc.Visible = True
                    lblCashDisc.Visible = True
                Else
                    txtCashDisc.Visible = False
                    lblCashDisc.Visible = False
                End If

            End If
            ' The flags are inverted because they feed ReadOnly. For example, gstrFreeQtyforInv =
            ' "true" gives UCase "TRUE", so BlnFreeQty = False and free quantity can be edited on
            ' invoices. Any other value, including an empty one, locks it.
            If (UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyforInv", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE") Then
                BlnFreeQty = False
            Else
                BlnFreeQty = True
            End If
            ' The STN free-quantity setting is read again here rather than taken from
            ' gstrFreeQtyforStn, and the same inversion applies.
            If (UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyforStn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE") Then
                BlnSTNFreeQty = False
            Else
                BlnSTNFreeQty = True
            End If
            ' Plain invoices use the invoice free-quantity flag. Transfers and "G" invoices use
            ' the STN flag.
            If (TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False) Then
                TxtFreeQty.ReadOnly = BlnFreeQty
            Else
                TxtFreeQty.ReadOnly = BlnSTNFreeQty
            End If

            gstrLastDayofMonth = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLastDayOfMonth", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrSpPriceEditableForSpProdOnlyElder = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSpPriceEditableForSpProdOnlyElder", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrISSpPriceEditable = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrISSpPriceEditable", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrSpecialPriceforStn = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSpecialPriceforStn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' Only this setting falls back: if the lookup comes back as the text "Parameter Not
            ' Found!" after trimming, it is treated as False. The other settings keep whatever
            ' text they receive.
            If (Trim(gstrISSpPriceEditable) = "Parameter Not Found!") Then
                gstrISSpPriceEditable = False
            End If
            ' When the FSO selector is hidden, the tax-form combo widens to cover the customer
            ' name and code combos plus 5. For example, widths of 200 and 80 give 285.
            If (TranType = "INV" And UCase(gstrFSOInOrderEntry) = "TRUE") Then
                lblFSO.Visible = True
                cmbFSO.Visible = True
            Else
                lblFSO.Visible = False
                cmbFSO.Visible = False
                CmbTaxForm.Width = CmbCustName.Width + cmbCustCode.Width + 5
            End If
            ' This check runs after the FSO check, so whenever bill-to-agency is shown, the width
            ' of 237 replaces any width set above.
            If (TranType = "INV" And UCase(gstrBillToAgency) = "TRUE") Then
                chkBilltoAgency.Visible = True
                CmbTaxForm.Width = 237
            Else
                chkBilltoAgency.Visible = False
            End If
            ' The doctor combo narrows to 160 to make room for the cheque amount field.
            If (TranType = "INV" And UCase(gstrChqAmtInOrderEntry) = "TRUE") Then
                lblChqAmt.Visible = True
                txtchqAmt.Visible = True
                cmbDoctor.Width = 160
            Else
                lblChqAmt.Visible = False
                txtchqAmt.Visible = False
            End If

            ' CmbStatus narrows to 160 for the cheque number. MaxLength takes gstrChequeNoLength
            ' through implicit conversion, so that setting must be numeric text.
            If (TranType = "INV" And UCase(gblnIsChequeNoVisible) = "TRUE") Then
                lblChqNo.Visible = True
                TxtChqNo.Visible = True
                CmbStatus.Width = 160
                TxtChqNo.MaxLength = gstrChequeNoLength
            Else
                lblChqNo.Visible = False
                TxtChqNo.Visible = False
            End If

            ' The special, bulk-purchase and trade discount boxes are always enabled or disabled
            ' together.
            If gstrAdditionalDisc = True Then
                txtSpDisc.Enabled = True
                txtBulkPurchDisc.Enabled = True
                txtTradeDisc.Enabled = True
            Else
                txtSpDisc.Enabled = False
                txtBulkPurchDisc.Enabled = False
                txtTradeDisc.Enabled = False
            End If

            ' Credit days can be edited only when gstrCreditDays converts to True.
            If gstrCreditDays = True Then
                TxtCreditDays.Enabled = True
            Else
                TxtCreditDays.Enabled = False
            End If
            objbsMiscelleanous = Nothing
            ' The Cancel handler runs last, after every setting, visibility and layout above is in
            ' place, and it receives the Load event's sender and arguments.
            CmdCancel_Click(sender, e)


        Catch ex As Exception
            ' Errors are shown in the information box and in a message box but not rethrown, so
            ' the form still opens with whatever the steps before the failure had set.
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Lines up each in-grid editor control with its grid column, so these controls must exist
    ''' before this is called.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()
        Try
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.Prod_name, CmbProduct)
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.FreeQty, TxtFreeQty)
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.QTY, TxtQty)
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.Deli_Date, DtpDelDate)
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.SpecialPrice, TxtSpPrice)
            VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.Prod_Code, cmbProdCode)

            ' The doctor picker is aligned only when the doctor-list setting is True and the
            ' sub-type has no "G". The non-short-circuit "And" evaluates both sides, so
            ' gstrSubTranType must not be Nothing.
            If gstrDoctorListOnOrderDetails And Not gstrSubTranType.Contains("G") Then
                VerticallyAlignControlOnGrid(grdOrder, EnumOrderDetails.DoctorList, cmbDoctorList)
            End If

        Catch ex As Exception
            ' Rethrows with the message, the form's type name and the failing method name, so the
            ' caller sees an ApplicationException rather than the original exception type.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the toolbar into the adding state: Add, Edit, Save and Delete are off and Cancel is on.
    ''' Find follows the Find permission, because blnEnable is always True here.
    ''' </summary>
    Public Sub AddState()
        Dim blnEnable As Boolean = True
        Try
            ''adding
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = blnEnable And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            txtOrderValue.Enabled = False
            ' Leaving a single row keeps only the heading row, which drops any earlier search
            ' results from the find grid.
            flxFind.Rows = 1
            ClearForm()
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            ' Unlike the Load handler, this writes the error to the information box and then
            ' rethrows it to the caller.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets both grids up in one place: 30 columns for the find grid and 24 for the order grid.
    ''' </summary>
    Public Sub flxSettingLoad()
        Try
            With flxFind
                ' Cols must be set before the width, label and alignment helpers run, because they
                ' address columns by index. An MSFlexGrid index beyond Cols raises an error.
                .Cols = 30
                SetFlxFindOrdColWidth(flxFind)
                SetFlxFindColLabels(flxFind)
                SetFlxFindColAlignment(flxFind)
            End With

            With grdOrder
                .Cols = 24
                SetFlxOrdColWidth(grdOrder)
                SetFlxOrdColLabels(grdOrder)
                SetFlxOrdColAlignment(grdOrder)
            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message

            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the headings into row 0 at the column positions given by EnumOrderHeader; columns not
    ''' listed get no heading. The grid is passed As Object, so these calls are late-bound, and the
    ''' grid must already have more columns than the largest index used.
    ''' </summary>
    Private Sub SetFlxFindColLabels(ByVal GrdflxOrd As Object)
        With GrdflxOrd
            .set_TextMatrix(0, EnumOrderHeader.DOC_NO, "Doc No")
            .set_TextMatrix(0, EnumOrderHeader.DOC_DATE, "Doc Date")
            .set_TextMatrix(0, EnumOrderHeader.ORDER_NO, "Ref No")
            .set_TextMatrix(0, EnumOrderHeader.ORDER_DT, "Ref Date")
            .set_TextMatrix(0, EnumOrderHeader.ACC_name, "Name")
            .set_TextMatrix(0, EnumOrderHeader.SO_VALUE, "Order Value")
            .set_TextMatrix(0, EnumOrderHeader.SO_STATUS, "Status")
            .set_TextMatrix(0, EnumOrderHeader.REMARKS, "Remarks")
            .set_TextMatrix(0, EnumOrderHeader.ChequeNo, "Cheque No")
            .set_TextMatrix(0, EnumOrderHeader.instViaStk, "instViaStk")
            .set_TextMatrix(0, EnumOrderHeader.IF_SP_PRICE, "Special Price")
            .set_TextMatrix(0, EnumOrderHeader.ProformaCustName, "Cust Name")
            .set_TextMatrix(0, EnumOrderHeader.Is_Service_STN, "Service STN")
            .set_TextMatrix(0, EnumOrderHeader.Select_Order, "Select Order")
        End With
    End Sub

End Class

Imports System.Data.SqlClient
Imports BusServices.WsRetGoodAdv
Imports BusServices.WsOrderEntry
Imports System.IO
Imports UModule.Utilities
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the return-goods screen in a fixed order. It sets rights first, then loads every
    ''' setting into globals. After that it fills the customer, account, reason and product combos
    ''' from the database and sets which controls are visible. It ends by clicking Cancel so the
    ''' screen starts empty. The combos and visibility rules depend on settings read earlier in this
    ''' method, so the parameter reads must stay ahead of the fill and visibility code.
    ''' </summary>
    Private Sub FrmRGA_Load(ByVal sender As Object,
                ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception inside this block stops the rest of the setup at that point. Combos or
        ' visibility rules after the failing step are then left as the designer set them.
        Try
            Dim dsCustReasonMaster As DataSet
            Dim strSql As String
            ' This is a folder path, not a file. It is the ProductData folder under the parameter
            ' path, and it is created below if it does not exist yet.
            Dim strProdsParamFile$ = gstrFilePath_IbisParameter & "ProductData"
            Dim paramFile As String
            ' Some settings are copied onto this object as well as into the globals, so it carries
            ' the document date and the approval and expiry flags.
            Dim objRGA As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
            ' One helper instance serves every parameter lookup below. Each lookup passes
            ' gStrCompCode, gStrLOBCode and gStrLocCode, a key name, the parameter file and an
            ' empty string.
            Dim bsMisc As New BusServices.bsMiscelleanous


            ' Loads the rights for "RGAtoCN" first, only to capture the add right as the
            ' convert-to-credit-note right. The order matters: the second call overwrites the same
            ' flags with the rights of strMnuItem.
            SetRightsAndlabels1("RGAtoCN", Me, mblnCanAdd, mblnCanEdit, mblnCanSave, _
               mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            '*************************************************************************
            '***************For Setting Rights For RGA to CN
            '*************************************************************************
            mblnCanConvertToCreditNote = mblnCanAdd
            ' Gives the screen its real rights from strMnuItem. It must come after the copy above,
            ' or the credit-note right would be taken from the wrong menu item.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, _
               mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            If Not Directory.Exists(strProdsParamFile) Then
                Directory.CreateDirectory(strProdsParamFile)
            End If
            ' Every setting read below comes from this one XML file. Later lines that rebuild the
            ' same path by concatenation point at the same file.
            paramFile = gstrFilePath_IbisParameter & "IbisParameters.xml"
            With objRGA
                ' The document date on the RGA object is the login date, not the system clock.
                .DocDate = gStrLoginDate
                gstrApprovalForSaleableRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                       gStrLocCode, "gstrApprovalForSaleableRGA", _
                                       paramFile, "")
                ' Stores the saleable approval setting in two places: the global and the RGA
                ' object.
                .gstrApprovalForSaleableRGA = gstrApprovalForSaleableRGA
                gstrApprovalForNonSaleableRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrApprovalForNonSaleableRGA", _
                                       paramFile, "")
                ' Same double store for the non-saleable approval setting.
                .gstrApprovalForNonSaleableRGA = gstrApprovalForNonSaleableRGA
                gstrCartonDetailsMandatory = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrCartonDetailsMandatory", _
                                       paramFile, "")
                gstrCartonDetailsinRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrCartonDetailsinRGA", _
                                       paramFile, "")
                ' Whatever this lookup returns is replaced further down. The replacement is either
                ' the list built from the approval matrix or the marker text.
                gstrReasonsForRGAApproval = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrReasonsForRGAApproval", _
                                       paramFile, "")
                gblnExpiredRGAPrivodor = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gblnExpiredRGAPrivodor", _
                                       paramFile, "")) = "TRUE"
                ' The expired-return flag is also pushed onto the RGA object, like the approval
                ' settings.
                .gblnExpiredRGAPrivodor = gblnExpiredRGAPrivodor
                ' The key name differs from the variable name, so search the parameter file for
                ' gintInTransitLRRGAValidation, not for the variable.
                gintInTransitRGALRDateDiff = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gintInTransitLRRGAValidation", _
                                       paramFile, ""))
                gstrRGAMultipleDamage = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrRGAMultipleDamage", _
                                       paramFile, "")) = "TRUE"
                ' The key gintRGAExpDateDifference fills gintRGAExpDateDiff. The file path is
                ' written out in full here, but it equals paramFile.
                gintRGAExpDateDiff = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gintRGAExpDateDifference", _
                                       gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
                gstrFreeQtyForExpiredDamageReturn = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                       gStrLocCode, "gstrFreeQtyForExpiredDamageReturn", _
                                       gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                gblnRGACreditNoteDirect = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                  gStrLocCode, "gblnRGACreditNoteDirect", paramFile, "")
                gstrPrintingCompCode = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                   gStrLocCode, "gstrPrintingCompCode", paramFile, "")
                gstrTaxForAllRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                   gStrLocCode, "gstrTaxForAllRGA", paramFile, "")
                gblnLocationWisePricing = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                   gStrLocCode, "gblnLocationWisePricing", paramFile, "")
                gstrDeleteConvertedRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                 gStrLocCode, "gstrDeleteConvertedRGA", paramFile, "")
                gblnCustomerCitywise = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                   gStrLocCode, "gblnCustomerCitywise", paramFile, "")) = "TRUE"
                gblnIsMultiReasonRGA = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                   gStrLocCode, "gblnIsMultiReasonRGA", paramFile, "")) = "TRUE"
                gblnIsBatchComboVisible = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                            gStrLocCode, "gblnIsBatchComboVisible", paramFile, "")
                'View RGA authorization of Institution Party
                gstrInstitutionRGAAcrossLOB = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                 gStrLocCode, "gstrInstitutionRGAAcrossLOB", paramFile, "")
                gstrInstitutionLobs = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                 gStrLocCode, "gstrInstitutionLobs", paramFile, "")
                gstrActiveProductsinRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                gStrLocCode, "gstrActiveProductsinRGA", paramFile, "")
                'SpCash Discount To Consider In RGA Invoice
                gstrSpCashDiscountInRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                gStrLocCode, "gstrSpCashDiscountInRGA", paramFile, "")
                'By Pass Saleable RGA Invoices
                gstrAllowLegacySaleableReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                gStrLocCode, "gstrAllowLegacySaleableReturn", paramFile, "")
                'Allow Decimal in Qty Fields of RGA
                gstrAllowDecimalInQty = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                          gStrLocCode, "gstrAllowDecimalInQty", paramFile, "")
                ' Batch selection setting, read next to the decimal-quantity and free-quantity
                ' rounding settings used on quantity entry.
                gstrBatchSelection = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                          gStrLocCode, "gstrBatchSelection", paramFile, "")
                'Damage and replacement Return Validation for New Batch Return
                gstrFreeQtyLowRound = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                        gStrLocCode, "gstrFreeQtyLowRound", paramFile, "")
                ' Another LR date-difference limit. It is kept apart from the in-transit value
                ' read earlier under a different key.
                gintRGALRDateDifference = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                      gStrLocCode, "gintRGALRDateDifference", paramFile, ""))
                gstrAllowLegacyReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                          gStrLocCode, "gstrAllowLegacyReturn", paramFile, "")
                'Attach scan document
                AttachScanDocForRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                        gStrLocCode, "AttachScanDocForRGA", paramFile, "")

                ' Settings for multiple requests, month-based expiry, MRP against PTS and VAT
                ' hiding follow. Each is stored as returned, with no conversion here.
                gstrMultipleRGARequests = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                  gStrLocCode, "gstrMultipleRGARequests", paramFile, "")
                gdblMonthExpiry = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                             gStrLocCode, "gdblMonthExpiry", paramFile, "")
                gblnMRPgreaterthenPTS = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                           gStrLocCode, "gblnMRPgreaterthenPTS", paramFile, "")) = "TRUE"
                gstrHideVatForCompany = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                              gStrLocCode, "gstrHideVatForCompany", paramFile, "")
                ' This setting later decides whether FillProducts receives "Y" or "%" for its
                ' master-active argument.
                gstrActiveProductsOfMasterinRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                gStrLocCode, "gstrActiveProductsOfMasterinRGA", paramFile, "")
                gstrAVGRateforLegacyRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                                gStrLocCode, "gstrAVGRateforLegacyRGA", paramFile, "")

                'Date wise LR validations on RGA
                gintExpiryExpDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintExpiryExpDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                ' Date-limit settings come in pairs: a plain limit and a tax limit for each return
                ' kind (expiry, saleable, near-expiry, near-near-expiry, damage). The + between
                ' two strings joins them the same way as &, so the path equals paramFile.
                gintExpiryExpDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintExpiryExpDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintExpiryInvDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintExpiryInvDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintExpiryInvDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintExpiryInvDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gstrCheckExpiryDateRgaLrDateDiffForLegacy = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gstrCheckExpiryDateRgaLrDateDiffForLegacy", gstrFilePath_IbisParameter + "IbisParameters.xml", "")

                ' Saleable-return limits, measured from the invoice date.
                gintSalableInvDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintSalableInvDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintSalableInvDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintSalableInvDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))


                ' Near-expiry limits use the same invoice-date-based pairing as the saleable ones.
                gintNearExpiryInvDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintNearExpiryInvDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintNearExpiryInvDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintNearExpiryInvDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))

                gintNearNearExpiryInvDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintNearNearExpiryInvDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))

                ' Damage-return limits complete the set of invoice-date-based pairs.
                gintDamageInvDateRgaLrDateDiffLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintDamageInvDateRgaLrDateDiffLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
                gintDamageInvDateRgaLrDateDiffTaxLimit = Val(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gintDamageInvDateRgaLrDateDiffTaxLimit", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))

                gblnAllowExpiryReturnCurrenrtMonth = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                        gStrLocCode, "gblnAllowExpiryReturnCurrenrtMonth", paramFile, "")) = "TRUE"
                gstrAllowSchemeOnRGALegacyInv = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                      gStrLocCode, "gstrAllowSchemeOnRGALegacyInv", paramFile, "")
                ' This value decides, further down, whether the reason-type label and combo are
                ' shown.
                gstrViewReasonTypeComboOnRGAHeader = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                        gStrLocCode, "gstrViewReasonTypeComboOnRGAHeader", paramFile, "")

                'GST

                GSTTaxCreditDate = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                          gStrLocCode, "GSTTaxCreditDate", paramFile, "")
                ' The GST settings group covers credit dates, invoice dates for saleable and
                ' non-saleable returns, batch rates for old invoices, and miscellaneous charges.
                ' All are read into globals here for use by the rest of the screen.
                SaleableRGAInvoiceDate = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                         gStrLocCode, "SaleableRGAInvoiceDate", paramFile, "")
                GSTforOldInvoiceReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                                 gStrLocCode, "GSTforOldInvoiceReturn", paramFile, "")
                gblnApplyGSTTaxCreditDate = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                   gStrLocCode, "gblnApplyGSTTaxCreditDate", paramFile, "")
                ' This flag later controls whether the pre-GST check box is visible.
                gblnShowIsPreGSTTagtoviewInvoicesInRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                    gStrLocCode, "gblnShowIsPreGSTTagtoviewInvoicesInRGA", paramFile, "")
                gstrDiscPerInRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                           gStrLocCode, "gstrDiscPerInRGA", paramFile, "")
                ' GST change: Allow to edit tax in RGA
                gstrAllowToEditTaxInRGA = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                           gStrLocCode, "gstrAllowToEditTaxInRGA", paramFile, "")
                GSTBatchRateforOldInvoiceReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                      gStrLocCode, "GSTBatchRateforOldInvoiceReturn", paramFile, "")
                GSTCreditDateForSaleableReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                   gStrLocCode, "GSTCreditDateForSaleableReturn", paramFile, "")
                GSTTaxForNonSaleableReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                        gStrLocCode, "GSTTaxForNonSaleableReturn", paramFile, "")
                GSTMiscChargeForNonSaleableReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                       gStrLocCode, "GSTMiscChargeForNonSaleableReturn", paramFile, "")
                GSTInvoiceDateForNonSaleableReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                    gStrLocCode, "GSTInvoiceDateForNonSaleableReturn", paramFile, "")

                gstrLastInvoiceReturnFirst = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                    gStrLocCode, "gstrLastInvoiceReturnFirst", paramFile, "")

                ' Last setting loaded through the With block. The remaining settings are read
                ' after the grid is set up.
                RateEditableForRGAWithInvRef = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode,
                                                  gStrLocCode, "RateEditableForRGAWithInvRef", paramFile, "")

            End With

            ' Grid setup runs only after all the settings above are in place.
            SetFlxGrid()
            ' A second helper instance is used only for the product query further down.
            Dim bsMisc1 As New BusServices.bsMiscelleanous
            ' The RGA business object supplies both the account master and the reason and
            ' approval-matrix queries.
            Dim bl As New BusServices.bsRGA


            ' Selects all reasons whose source_id is 'R', sorted by name. The query is run further
            ' down together with the approval-matrix query.
            strSql = "Select * from SndHoReason where source_id = 'R' order by reason_name"

            dsCustReasonMaster = New DataSet

            Dim bsOrderEntry As New BusServices.bsOrderEntry
            Dim sndOrderEntry As New BusServices.WsOrderEntry.SndOrderEntry
            ' These three settings are read outside the With block, with the same company, LOB and
            ' location codes.
            gblnIsRGAOnMRP = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                            gStrLocCode, "gblnIsRGAOnMRP", paramFile, "")
            gblnRgaReturnFreeQty = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                            gStrLocCode, "gblnRgaReturnFreeQty", paramFile, "")) = "TRUE"

            gstrIsProductRatioAndOfferReqd = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, _
                                          gStrLocCode, "gstrIsProductRatioAndOfferReqd", paramFile, "")
            ' Only the exact texts "TRUE" and "FALSE" change the offer-ratio and product-help
            ' buttons. Any other value, including an empty one, leaves their designer visibility
            ' unchanged.
            If gstrIsProductRatioAndOfferReqd = "TRUE" Then
                CmdOfferRatio.Visible = True
                CmdProductHelp.Visible = True
            ElseIf gstrIsProductRatioAndOfferReqd = "FALSE" Then
                CmdOfferRatio.Visible = False
                CmdProductHelp.Visible = False
            End If
            ' The uppercased setting is compared to "TRUE" here. "TRUE" shows the four header
            ' carton fields and "FALSE" hides them.
            If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                lblCartonNo.Visible = True
                lblCartonRefNo.Visible = True
                txtCartonNo.Visible = True
                txtCartonRefNo.Visible = True
            Else
                lblCartonNo.Visible = False
                lblCartonRefNo.Visible = False
                txtCartonNo.Visible = False
                txtCartonRefNo.Visible = False
            End If

            ' One account dataset feeds all four customer and account combos below.
            dsCustReasonMaster = bl.GetAccMasters(gStrLOBCode,
                      gStrLocCode, gStrCompCode)
            Dim claRGA As New Utilities.Utilities

            With claRGA
                ' Four widths, one per field name in the arrays below. Only the name column gets
                ' width; ID, tax base and customer type ride along with zero width.
                CmbCustName.ColumnWidth = "400;0;0;0"
                CmbCustName.DropDownWidth = 400

                ' When the city-wise setting is False, the name combo lists ACC_NAME. Otherwise it
                ' lists ACC_NAME_CITY. The code combo is filled the same way in both branches.
                If gblnCustomerCitywise = False Then
                    Dim strCustNameFields() As String = New String(3) {"ACC_NAME", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                    .Fill_IBISCombo(CmbCustName, dsCustReasonMaster, strCustNameFields)
                    Dim strCustCodeFields() As String = New String(3) {"ACC_CODE", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                    ' Sorting the default view and taking ToTable gives the code combo a copy
                    ' ordered by ACC_CODE. The name combo gets the dataset as returned.
                    dsCustReasonMaster.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CmbCustCode, dsCustReasonMaster.Tables(0).DefaultView.ToTable, strCustCodeFields)
                Else
                    Dim strCustNameCityFields() As String = New String(3) {"ACC_NAME_CITY", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                    .Fill_IBISCombo(CmbCustName, dsCustReasonMaster, strCustNameCityFields)
                    Dim strCustCodeCityFields() As String = New String(3) {"ACC_CODE", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                    dsCustReasonMaster.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CmbCustCode, dsCustReasonMaster.Tables(0).DefaultView.ToTable, strCustCodeCityFields)
                End If

                ' The account combo shows the name at 300 and ACC_ID at 100, within a 400-wide
                ' drop-down.
                cmbAccName.ColumnWidth = "300;100;0;0"
                cmbAccName.DropDownWidth = 400
                Dim strAccNameFields() As String = New String(3) {"ACC_NAME", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                .Fill_IBISCombo(cmbAccName, dsCustReasonMaster, strAccNameFields)

                ' CmbCust uses the same layout and fields as cmbAccName.
                CmbCust.ColumnWidth = "300;100;0;0"
                CmbCust.DropDownWidth = 400
                Dim strCustFields() As String = New String(3) {"ACC_NAME", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                .Fill_IBISCombo(CmbCust, dsCustReasonMaster, strCustFields)
            End With

            Dim strDocType As String
            ' Lists the distinct document sub-types in the approval matrix for this company, LOB
            ' and location with DOC_TYPE 'R'. The values are built into the SQL text directly.
            strDocType = " SELECT DISTINCT DOC_TYPE,DOC_SUB_TYPE " & _
                " FROM SndApprovalMatrix WHERE COM_ID='" & gStrCompCode & _
                "' AND LOB_ID='" & gStrLOBCode & _
                "' AND LOC_ID='" & gStrLocCode & "'" & _
                " AND DOC_TYPE='R'"

            Dim ds7 As New DataSet
            Dim i As Integer
            ' The result is read later from a table named "Reason". The reason list itself is
            ' loaded by the next statement using the earlier query.
            ds7 = bl.OpenReasons(strDocType)

            'RGA for both cases (saleable and non saleable)
            adoReasonsRs = bl.OpenReasons(strSql)
            ' When the approval matrix has rows, the file value of gstrReasonsForRGAApproval is
            ' replaced by a quoted SQL-style list of those sub-types.
            If ds7.Tables("Reason").Rows.Count > 0 Then
                gstrReasonsForRGAApproval = ""
                ' Each sub-type is appended as quote, value, quote, comma. With sub-types X and Y
                ' the text becomes 'X','Y', before trimming.
                For i = 0 To ds7.Tables("Reason").Rows.Count - 1
                    gstrReasonsForRGAApproval = gstrReasonsForRGAApproval & "'" & _
                        ds7.Tables("Reason").Rows(i).Item("DOC_SUB_TYPE") & "',"

                Next
                ' Drops the trailing comma. This is safe only because the row count was checked to
                ' be above zero, so the text is never empty here.
                gstrReasonsForRGAApproval = Mid(gstrReasonsForRGAApproval, 1, Len(gstrReasonsForRGAApproval) - 1)
                ' Wraps the list in brackets. The example becomes ('X','Y'), ready for an IN
                ' filter.
                gstrReasonsForRGAApproval = "(" & gstrReasonsForRGAApproval & ")"
                ' In request mode the reason list keeps only reasons whose IDs appear in the
                ' approval matrix. In normal mode those same reasons are excluded.
                If blnRGARequest Then
                    adoReasonsRs.Tables(0).DefaultView.RowFilter = "REASON_ID IN " & gstrReasonsForRGAApproval & ""
                Else
                    adoReasonsRs.Tables(0).DefaultView.RowFilter = "REASON_ID NOT IN " & gstrReasonsForRGAApproval & ""
                End If

            Else
                ' With no matrix rows, every reason stays visible, and the variable holds the
                ' marker text instead of a list.
                adoReasonsRs.Tables(0).DefaultView.RowFilter = ""
                gstrReasonsForRGAApproval = "Parameter Not Found"
            End If

            With claRGA
                ' The reason combo carries UPDATE_STOCK as a hidden column. The fourth field name
                ' is left empty.
                Dim strReasonFields() As String = New String(3) {"Reason_Name", "Reason_Id", "UPDATE_STOCK", ""}
                ' ToTable on the filtered view passes only the rows that match the approval
                ' filter.
                .Fill_IBISCombo(CmbReason, adoReasonsRs.Tables(0).DefaultView.ToTable, strReasonFields)
            End With
            Dim ds6 As New DataSet
            ' "%" is passed for the first argument. The two IIf calls pass "Y" when their setting
            ' is TRUE in any case and "%" otherwise.
            ds6 = bsMisc1.FillProducts("%", gStrLocCode, "F", _
                                   IIf(UCase(gstrActiveProductsOfMasterinRGA) = "TRUE", "Y", "%"), _
                                    IIf(UCase(gstrActiveProductsinRGA) = "TRUE", "Y", "%"), _
                                    gStrLOBCode, gStrCompCode, "", "")

            ' Both product combos are filled from the same result and show name and code. PROD_ID
            ' and BATCH_ITEM are hidden.
            CmbProduct.ColumnWidth = "300;100;0;0"
            CmbProduct.DropDownWidth = "400"
            Dim strProductFields() As String = New String(3) {"PROD_NAME", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}
            claRGA.Fill_IBISCombo(CmbProduct, ds6, strProductFields)
            CmbProd.ColumnWidth = "300;100;0;0"
            CmbProd.DropDownWidth = "400"
            Dim strProdFields() As String = New String(3) {"PROD_NAME", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}
            claRGA.Fill_IBISCombo(CmbProd, ds6, strProdFields)

            ' Local references are dropped once the combos are filled.
            claRGA = Nothing
            bsOrderEntry = Nothing
            sndOrderEntry = Nothing
            dsCustReasonMaster = Nothing
            'Product help screen
            grpProdHelp.Visible = False
            ' The product help group is hidden and its find button disabled when the screen opens.
            CmdProdFind.Enabled = False
            'Offer ratio
            grpOfferRatio.Visible = False
            grpBatch.Visible = False
            ' The label and window title depend on request mode, the same flag that chose IN or
            ' NOT IN for the reason filter.
            If blnRGARequest Then
                Label1.Text = "Request No / Date"
                Me.Text = "Return Goods Advice Request"
            Else
                Label1.Text = "RGA No / Date"
                Me.Text = "Return Goods Advice (RGA)"
            End If
            ' A Bisque background marks the carton fields as mandatory when the setting is "TRUE"
            ' in any case. This includes the product-level carton boxes, which the earlier
            ' visibility rule does not hide.
            If UCase(gstrCartonDetailsMandatory) = "TRUE" Then
                txtCartonNo.BackColor = Color.Bisque
                txtCartonRefNo.BackColor = Color.Bisque
                txtProductCartonNo.BackColor = Color.Bisque
                txtProductCartonRefNo.BackColor = Color.Bisque
            Else
                txtCartonNo.BackColor = Color.White
                txtCartonRefNo.BackColor = Color.White
                txtProductCartonNo.BackColor = Color.White
                txtProductCartonRefNo.BackColor = Color.White
            End If
            'Attach scan doc
            cmdAttachScanDoc.Visible = False
            ' The reason-type combo is shown only when its setting reads "TRUE" in any case.
            If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                lblReasonType.Visible = True
                cmbReasonType.Visible = True
            Else
                lblReasonType.Visible = False
                cmbReasonType.Visible = False
            End If
            ' Builds a two-row in-memory list for the reason-type combo.
            Dim dtReasonType As New DataTable("ReasonType")
            Dim dsReasonType As New DataSet

            dtReasonType.Columns.Add("ReasonType", Type.GetType("System.String"))
            dtReasonType.Columns("ReasonType").DefaultValue = ""
            dtReasonType.Columns.Add("Update_Stock", Type.GetType("System.String"))
            dtReasonType.Columns("Update_Stock").DefaultValue = ""

            Dim drRowReasonType As DataRow
            drRowReasonType = dtReasonType.NewRow
            ' Saleable maps to "Y" and Non-Saleable to "N". These are the same codes the reason
            ' combo carries in its UPDATE_STOCK column.
            drRowReasonType("ReasonType") = "Saleable"
            drRowReasonType("Update_Stock") = "Y"
            dtReasonType.Rows.Add(drRowReasonType)

            drRowReasonType = dtReasonType.NewRow
            drRowReasonType("ReasonType") = "Non-Saleable"
            drRowReasonType("Update_Stock") = "N"
            dtReasonType.Rows.Add(drRowReasonType)

            ' The table goes into a dataset so the combo can bind to it by its table name.
            dsReasonType.Tables.Add(dtReasonType)

            cmbReasonType.DataSource = dsReasonType.Tables("ReasonType")
            ' SelectedValue returns the Y or N code, while the text shown is Saleable or
            ' Non-Saleable.
            cmbReasonType.ValueMember = "Update_Stock"
            cmbReasonType.DisplayMember = "ReasonType"
            ' Starts with no reason type selected, so nothing is preset until the user picks one.
            cmbReasonType.SelectedIndex = -1

            'Show the isPreGST tag only when the parameter is set
            If UCase(gblnShowIsPreGSTTagtoviewInvoicesInRGA) = "TRUE" Then
                ' The check box follows the pre-GST setting, compared to "TRUE" without regard to
                ' case.
                chkIsPreGST.Visible = True
            Else
                chkIsPreGST.Visible = False
            End If

        Catch ex As Exception
            ' The error appears both in the information box and in a message box. The rest of the
            ' setup after the failing step is skipped.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' This sits outside the Try, so it runs after success and after a reported error alike,
        ' leaving the screen in its cancelled state. An exception raised by it is not caught here.
        CmdCancel.PerformClick()
    End Sub

End Class

Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

#Region "Constants Declarations"
    ''' <summary>
    ''' Ordinal positions 0 to 30 for columns, with LASTCOLUMN one past TaxRate, so it can serve as
    ''' a column count.
    ''' </summary>
    Private Enum EnumFlx
        FirstCol = 0
        LOBID = 1
        LOBName = 2
        MainProdId = 3
        ProdId = 4
        ProdCODE = 5
        ProdName = 6
        BatchID = 7
        ProdUOM = 8
        MfgDate = 9 'MfgBatch
        ExpDate = 10 'ExpBatch
        Rate = 11
        OrdFreeQty = 12
        AvlQty = 13
        AllocFreeQty = 14
        TotAllocFreeQty = 15
        UCP = 16 'Pack
        Rate1 = 17 'NAP1
        Rate2 = 18 'NAP2
        Rate3 = 19 'NAP3
        Rate4 = 20 'NAP4
        Rate5 = 21 'NAP5
        Rate6 = 22 'NAP6
        Rate7 = 23 'NAP7
        Rate8 = 24 'NAP8
        Rate9 = 25 'NAP9
        MRP = 26
        nrp = 27
        UED = 28
        TRF = 29
        TaxRate = 30
        LASTCOLUMN = 31
    End Enum

#End Region

#Region "Supporting Functions"
    ''' <summary>
    ''' Rewrites every row of dsgrid.Tables(0) in place. It clears old scheme results, restarts from
    ''' the RATE2 base rate and applies instant special prices. Per product it then applies free
    ''' goods, grace period, special price and discount-rate schemes, with tax added where ISTpg is
    ''' "Y". Rows are walked from last to first, and the customer must already be selected in
    ''' CmbOrderAccCode.
    ''' </summary>
    Public Sub FlxSchemeInvoice(ByRef dsgrid As DataSet, ByVal fnaPackList As BusServices.WsPackList.fnaPackList, ByVal FnaLoginData As BusServices.fnaLoginData, ByVal StrFilePath As String, Optional ByVal strCall As String = "")
        Try
            ' Appends this method to the call trail that is passed down to every helper call.
            strCall = strCall & "..bsPackList:FlxSchemeInvoice()#"
            Dim strFreeProdID As String, strSchemeType As String, strSchemeNo As String, dblSchemeRate As Double, struserSchemeNo As String
            Dim dblFreePer As Double
            Dim DiscPrice As Double, Discrate As String
            Dim dblRate As Double, dblAlocTot As Double, strProdID As String, FreeAmount As Double
            Dim fn As New BusServices.bsMiscelleanous
            Dim cm As New BusServices.bsCommon
            Dim bsOred As New BusServices.bsOrderEntry
            Dim strLeastPriceForInvoice As String
            Dim strSpPriceAndScheme As String
            Dim i As Integer
            Dim Order As Object

            Dim strCustType As String
            Dim strTaxBase As String
            Dim strOblAccCode As String
            Dim strSpPriceAndSchemeRateElderOnly As String
            Dim strApprovalMandatoryFreeLimit As String
            Dim dsBudProduct As DataSet
            ' Parameters compared with UCase to "TRUE", so any letter case turns them on.
            strLeastPriceForInvoice = fn.returnParamValue(FnaLoginData.CompCode, FnaLoginData.LOB, FnaLoginData.LocCode, "gstrLeastPriceForInvoice", StrFilePath, strCall)
            strSpPriceAndScheme = fn.returnParamValue(FnaLoginData.CompCode, FnaLoginData.LOB, FnaLoginData.LocCode, "gstrSpPriceAndScheme", StrFilePath, strCall)
            ' Reads the selected customer's row from the combo's bound table; with no selection,
            ' SelectedIndex is -1 and this throws, which surfaces as the wrapped exception at the
            ' end.
            strCustType = DirectCast(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex).Item("CUST_TYPE_ID")
            strTaxBase = DirectCast(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex).Item("TAX_BASE")
            strOblAccCode = DirectCast(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex).Item("ACC_ID")
            strSpPriceAndSchemeRateElderOnly = fn.returnParamValue(FnaLoginData.CompCode, FnaLoginData.LOB, FnaLoginData.LocCode, "gstrSpPriceAndSchemeRateElderOnly", StrFilePath, strCall)
            ' This flag is compared to "TRUE" without UCase below, so only the exact upper-case
            ' text enables the budget check.
            strApprovalMandatoryFreeLimit = fn.returnParamValue(FnaLoginData.CompCode, FnaLoginData.LOB, FnaLoginData.LocCode, "gstrApprovalMandatoryFreeLimit", StrFilePath, strCall)
            ' Loaded once per call and filtered by PROD_ID inside the loop.
            dsBudProduct = bsOred.GetBudgetedProducts(FnaLoginData.LogYear, FnaLoginData.LogDate)

            Dim dtbl As DataTable = dsgrid.Tables(0)
            ' Column holding the base rate every row restarts from, and the source of the value
            ' handed to the per-product scheme lookup.
            Dim StrProrataRate As String = "RATE2"

            ' Total document value before schemes: for rows with Rate 10 and AlocQty 5, and Rate
            ' 20 and AlocQty 2, the total is 50 + 40 = 90. Blank cells count as 0 through Val.
            For i = dtbl.Rows.Count - 1 To 0 Step -1
                dblAlocTot += Val(dtbl.Rows(i).Item("Rate")) * Val(dtbl.Rows(i).Item("AlocQty"))
            Next

            fn = New BusServices.bsMiscelleanous
            ' Document-level lookup keyed on the first row's product, quantities and scheme
            ' number, with the total value above. On an empty table Rows(0) throws here.
            If mstrDocType = "ININ" And gstrSubTranType.Contains("G") = False Then
                ' strSchemeType and DiscPrice tested by the first branch of the loop are the
                ' variables handed to this call.
                cm.Get_Scheme(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, dsgrid.Tables(0).Rows(0).Item("PRODID"), dsgrid.Tables(0).Rows(0).Item("AlocQty"), ModGlobal.gStrLoginDate, ModGlobal.gStrLocCode, strCustType, _
                strTaxBase, strOblAccCode, "", "D", strFreeProdID, dsgrid.Tables(0).Rows(0).Item("SCHEMENO"), _
                strSchemeType, DiscPrice, dsgrid.Tables(0).Rows(0).Item("OrdQty"), 0, StrFilePath, dblAlocTot, _
                False, False, 0, "", "", strCall, _
                False, 0, 0)
            End If
            ' Empty so the first row always triggers a lookup; afterwards a lookup happens only
            ' when ProdID changes, so rows of one product must be adjacent to share one scheme
            ' result and free-quantity carry.
            strProdID = ""

            For i = dtbl.Rows.Count - 1 To 0 Step -1
                ' Clearing every scheme output first makes a second run start from the same state
                ' rather than stacking discounts on an already reduced rate.
                dtbl.Rows(i).Item("Rate") = ""
                dtbl.Rows(i).Item("DiscPrice") = ""
                dtbl.Rows(i).Item("DiscRate") = ""
                dtbl.Rows(i).Item("FreeQty") = 0
                dtbl.Rows(i).Item("GracePeriod") = ""
                dtbl.Rows(i).Item("SchemeNo") = ""
                dtbl.Rows(i).Item("SchemeSpPrice") = ""
                dtbl.Rows(i).Item("SchemeType") = ""
                dtbl.Rows(i).Item("freeProdID") = ""
                dtbl.Rows(i).Item("FREEProdQty") = 0

                ' With RATE2 zero or blank, Rate stays "" and ends up as ".00" after the final
                ' formatting.
                If Val(dtbl.Rows(i).Item(StrProrataRate)) > 0 Then dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item(StrProrataRate))

                ' The last row's IfSpPrice flag governs every row. Once this branch matches,
                ' strSchemeType is never reassigned, so all rows take this path.
                If strSchemeType = "S000006" And dtbl.Rows(dtbl.Rows.Count - 1).Item("IfSpPrice") <> "Y" Then
                    ' The document-level amount is stored as the row's DiscRate, only on rows that
                    ' have an allocation.
                    If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                        dtbl.Rows(i).Item("DiscRate") = DiscPrice
                        dtbl.Rows(i).Item("SchemeType") = strSchemeType
                        dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                    End If
                ElseIf mstrDocType = "ININ" And gstrSubTranType.Contains("G") = False Then
                    If Val(dtbl.Rows(i).Item("TotAlocQty")) <> 0 Then
                        ' Instant special price. With the least-price flag on, Rate 100 and
                        ' InstSpPrice 95 give 95, while InstSpPrice 105 leaves 100. With the flag
                        ' off, InstSpPrice always replaces Rate.
                        If dtbl.Rows(i).Item("IfSpPrice") = "Y" Then
                            If Val(dtbl.Rows(i).Item("InstSpPrice")) <> 0 Then
                                If UCase(strLeastPriceForInvoice) = "TRUE" Then
                                    If Val(dtbl.Rows(i).Item("InstSpPrice")) < Val(dtbl.Rows(i).Item("Rate")) Then dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("InstSpPrice"))
                                Else
                                    dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("InstSpPrice"))
                                End If
                            End If
                        End If
                        ' Schemes are skipped when the last row carries a special price, unless
                        ' the parameter allows both together.
                        If dtbl.Rows(dtbl.Rows.Count - 1).Item("IfSpPrice") <> "Y" Or UCase(strSpPriceAndScheme) = "TRUE" Then
                            ' On a new product, the scheme outputs and the fractional
                            ' free-quantity carry are reset before the lookup.
                            If strProdID <> Trim(CStr(dtbl.Rows(i).Item("ProdID"))) Then
                                strProdID = Trim(CStr(dtbl.Rows(i).Item("ProdID")))
                                DiscPrice = 0
                                FreeAmount = 0
                                Discrate = 0
                                ' Sets the scheme type handed to the lookup; the Select below
                                ' branches on whatever strSchemeType holds after the call.
                                If Trim(CStr(dtbl.Rows(i).Item("IfNearExpAll"))) = "Y" Then
                                    strSchemeType = "S000001"
                                Else
                                    strSchemeType = "S000002"
                                End If
                                ' Quantity is the product's TotAlocQty, value is RATE2 ×
                                ' TotAlocQty, and OrdQty is passed last.
                                cm.Get_Scheme(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, strProdID, Val(dtbl.Rows(i).Item("TotAlocQty")), ModGlobal.gStrLoginDate, ModGlobal.gStrLocCode, strCustType, _
                                strTaxBase, strOblAccCode, "", "D", strFreeProdID, strSchemeNo, _
                                strSchemeType, DiscPrice, Val(dtbl.Rows(i).Item("TotAlocQty")), dblSchemeRate, StrFilePath, Val(dtbl.Rows(i).Item(StrProrataRate)) * Val(dtbl.Rows(i).Item("TotAlocQty")), _
                                False, False, 0, Discrate, struserSchemeNo, strCall, _
                                False, 0, Val(dtbl.Rows(i).Item("OrdQty")))
                            End If
                            Select Case strSchemeType
                                Case "S000001", "S000002"
                                    ' Free goods need a budgeted product only when the flag is on
                                    ' and the pack list has no institution, meaning INST_ID is
                                    ' empty or the literal "NULL". Otherwise the row is treated as
                                    ' budgeted.
                                    Dim blnIsProdBudg As Boolean = True
                                    If strApprovalMandatoryFreeLimit = "TRUE" Then
                                        If fnaPackList.INST_ID = "" Or fnaPackList.INST_ID = "NULL" Then
                                            ' The view's filter persists between rows, so it is
                                            ' cleared before the new product filter is set.
                                            dsBudProduct.Tables("BudProduct").DefaultView.RowFilter = ""
                                            dsBudProduct.Tables("BudProduct").DefaultView.RowFilter = "PROD_ID='" & strProdID & "'"
                                            If dsBudProduct.Tables("BudProduct").DefaultView.Count = 0 Then
                                                blnIsProdBudg = False
                                            Else
                                                blnIsProdBudg = True
                                            End If
                                        Else
                                            blnIsProdBudg = True
                                        End If
                                    Else
                                        blnIsProdBudg = True
                                    End If
                                    If blnIsProdBudg = True Then
                                        ' When the free product is the sold product, the quantity
                                        ' goes to FreeQty; otherwise it goes to FREEProdQty for
                                        ' the other product.
                                        If strProdID = strFreeProdID Then
                                            If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                                                ' DiscPrice is the free quantity for the whole
                                                ' TotAlocQty, shared out by each row's AlocQty. With
                                                ' 5 free on 30 and rows of 10, 10 and 10: 1.667
                                                ' gives 1 (carry 0.667), 2.333 gives 2 (carry
                                                ' 0.333), and 2.0 gives 2, for a total of 5.
                                                dblFreePer = (DiscPrice / Val(dtbl.Rows(i).Item("TotAlocQty")) * Val(dtbl.Rows(i).Item("AlocQty")))
                                                dtbl.Rows(i).Item("FreeQty") = dblFreePer + FreeAmount
                                                dtbl.Rows(i).Item("FreeQty") = Int(Val(dtbl.Rows(i).Item("FreeQty")))
                                                ' The fraction dropped by Int is carried to the next
                                                ' row of the same product, so rounding down does not
                                                ' lose free units overall.
                                                FreeAmount = dblFreePer + FreeAmount - Val(dtbl.Rows(i).Item("FreeQty"))
                                                dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                                dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                                dtbl.Rows(i).Item("freeProdID") = strFreeProdID
                                            End If
                                        Else
                                            If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                                                dblFreePer = (DiscPrice / Val(dtbl.Rows(i).Item("TotAlocQty")) * Val(dtbl.Rows(i).Item("AlocQty")))
                                                dtbl.Rows(i).Item("FREEProdQty") = dblFreePer + FreeAmount
                                                dtbl.Rows(i).Item("FREEProdQty") = Int(Val(dtbl.Rows(i).Item("FREEProdQty")))
                                                FreeAmount = dblFreePer + FreeAmount - Val(dtbl.Rows(i).Item("FREEProdQty"))
                                                dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                                dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                                dtbl.Rows(i).Item("freeProdID") = strFreeProdID
                                            End If
                                        End If
                                    End If
                                Case "S000003"
                                    If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                                        ' The lookup amount is stored as the grace period.
                                        dtbl.Rows(i).Item("GracePeriod") = DiscPrice
                                        dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                        dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                    End If
                                Case "S000004"  'Special price scheme
                                    If mstrDocType = "INV" And UCase(strSpPriceAndSchemeRateElderOnly) = "TRUE" Then    'item level disc
                                        dtbl.Rows(i).Item("SchemeSpPrice") = DiscPrice
                                        dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                        dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                    Else
                                        ' The special price is recorded only when the row is
                                        ' allocated and the amount is nonzero; the rate adjustment
                                        ' below then uses it.
                                        If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                                            dtbl.Rows(i).Item("SchemeSpPrice") = DiscPrice  'cal in net rate
                                            dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                            dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                        End If
                                    End If
                                Case "S000009" 'UED special price
                                    If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 And DiscPrice <> 0 Then
                                        dtbl.Rows(i).Item("SchemeSpPrice") = DiscPrice
                                        dtbl.Rows(i).Item("SchemeType") = strSchemeType
                                        dtbl.Rows(i).Item("SchemeNo") = strSchemeNo
                                    End If
                            End Select
                            ' A discount rate from the lookup overrides the scheme type and number
                            ' set above with S000005 and the user scheme number. It is reset only
                            ' on a product change, so it applies to every allocated row of that
                            ' product.
                            If Val(Discrate) <> 0 Then 'Discrate
                                If Val(dtbl.Rows(i).Item("AlocQty")) <> 0 Then
                                    dtbl.Rows(i).Item("DiscRate") = Val(Discrate)
                                    dtbl.Rows(i).Item("SchemeType") = "S000005"  'Discrate Scheme
                                    dtbl.Rows(i).Item("SchemeNo") = struserSchemeNo
                                End If
                            End If
                            ' Within this branch the doc-type test already holds, so the choice
                            ' rests on the ElderOnly flag: either the special price replaces the
                            ' rate (least-price rule as above) or it is subtracted as an amount
                            ' off, so Rate 100 minus 8 gives 92. A negative result is clamped to
                            ' 0.
                            If Val(dtbl.Rows(i).Item("SchemeSpPrice")) > 0 And dtbl.Rows(i).Item("SchemeType") <> "S000009" Then
                                If mstrDocType = "ININ" And gstrSubTranType.Contains("G") = False And UCase(strSpPriceAndSchemeRateElderOnly) = "TRUE" Then
                                    If UCase(strLeastPriceForInvoice) = "TRUE" Then
                                        If Val(dtbl.Rows(i).Item("SchemeSpPrice")) < Val(dtbl.Rows(i).Item("Rate")) Then dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("SchemeSpPrice"))
                                    Else
                                        dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("SchemeSpPrice"))
                                    End If
                                Else
                                    dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("Rate")) - Val(dtbl.Rows(i).Item("SchemeSpPrice"))
                                End If
                                If Val(dtbl.Rows(i).Item("Rate")) < 0 Then dtbl.Rows(i).Item("Rate") = 0
                            ElseIf Val(dtbl.Rows(i).Item("SchemeSpPrice")) > 0 And dtbl.Rows(i).Item("SchemeType") = "S000009" Then
                                ' Special price less the margin on its excess over UED. With
                                ' SchemeSpPrice 100, UED 40 and STCK_MARGIN 10, the rate is 100 −
                                ' 60 × 0.10 = 94.
                                dblRate = (Val(dtbl.Rows(i).Item("SchemeSpPrice")) - ((Val(dtbl.Rows(i).Item("SchemeSpPrice")) - Val(dtbl.Rows(i).Item("UED"))) * (Val(dtbl.Rows(i).Item("STCK_MARGIN")) / 100)))
                                dtbl.Rows(i).Item("Rate") = dblRate
                                If Val(dtbl.Rows(i).Item("Rate")) < 0 Then dtbl.Rows(i).Item("Rate") = 0
                            End If
                            ' Rate inclusive of tax, cut (not rounded) to two decimals by
                            ' splitting its text at the point. For example, 10.15 at 5% gives
                            ' 10.6575, which becomes 10.65. A whole-number result has no point and
                            ' is left as it is.
                            If Trim(dtbl.Rows(i).Item("ISTpg")) = "Y" Then
                                dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("Rate")) + (Val(dtbl.Rows(i).Item("Rate")) * Val(dtbl.Rows(i).Item("TaxRate")) / 100)
                                Order = Split(dtbl.Rows(i).Item("Rate"), ".")

                                If UBound(Order) = 1 Then
                                    dtbl.Rows(i).Item("Rate") = Order(0) + "." + Mid(Order(1), 1, 2)
                                End If
                            End If

                        End If

                    End If
                ElseIf fnaPackList.TRANSTYPE = "STN" Then ' we have to add price in STN
                    ' For stock transfers the instant special price can only lower the rate, never
                    ' raise it, and only when the last row is flagged.
                    If dtbl.Rows(dtbl.Rows.Count - 1).Item("IfSpPrice") = "Y" And Val(dtbl.Rows(i).Item("TotAlocQty")) <> 0 Then
                        If Val(dtbl.Rows(i).Item("InstSpPrice")) <> 0 And Val(dtbl.Rows(i).Item("InstSpPrice")) < Val(dtbl.Rows(i).Item("Rate")) Then dtbl.Rows(i).Item("Rate") = Val(dtbl.Rows(i).Item("InstSpPrice"))
                    End If
                End If

                ' Rows with a product get a two-decimal rate, such as 92.5 becoming "92.50" and 0
                ' becoming ".00". DiscPrice then holds that final rate; rows without a product
                ' keep DiscPrice empty.
                If Trim(dtbl.Rows(i).Item("ProdID")) <> "" Then
                    dtbl.Rows(i).Item("Rate") = Format(Val(dtbl.Rows(i).Item("Rate")), ".00")
                    dtbl.Rows(i).Item("DiscPrice") = Val(dtbl.Rows(i).Item("Rate"))
                End If
            Next i
            ' Only the local reference is dropped; the rewritten rows stay in dsgrid.
            dtbl = Nothing
        Catch ex As Exception
            ' Rethrows with the message, the form's type name and the name of the method that
            ' failed.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Once the box is ticked and a reason is chosen, View Order is enabled and both controls are
    ''' locked, so the reason cannot change afterwards. A ticked box with no reason, or a reason
    ''' with the box unticked, keeps View Order disabled. Unticked with no reason changes nothing.
    ''' </summary>
    Private Sub cmbReason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReason.SelectedIndexChanged
        Try

            If (ChkNonSaleableSTN.Checked = True And (Not cmbReason.SelectedValue Is Nothing)) Then
                cmdViewOrder.Enabled = True
                cmbReason.Enabled = False ' IF REASON IS SELECTED THEN COMBO WILL BE DISABLED
                ChkNonSaleableSTN.Enabled = False
            ElseIf (ChkNonSaleableSTN.Checked = True And (cmbReason.SelectedValue Is Nothing)) Then
                cmdViewOrder.Enabled = False
            ElseIf (ChkNonSaleableSTN.Checked = False And (Not cmbReason.SelectedValue Is Nothing)) Then
                cmdViewOrder.Enabled = False
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class

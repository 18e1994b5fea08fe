Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form
#Region "Functions"
    ''' <summary>
    ''' Copies one customer into the form controls: the CustMaster row whose acc_id equals the
    ''' trimmed txtacc_id text, then that customer's CustType, CustLimit, BankAccounts and
    ''' FSODetails rows. If the matching global flags are set, it also binds the Details,
    ''' CustHierarchy and MTMargin tables. txtacc_id must already hold the id, because every row
    ''' filter is built from it. The filters stay on each table's DefaultView after return, so later
    ''' readers of those views see only this customer. Any exception leaves the method as an
    ''' ApplicationException.
    ''' </summary>
    Private Function ListCustomer(ByVal recFindCust As DataSet) As String
        Try
            ' The function value is empty on every normal path; only the Catch block assigns
            ' anything else to it.
            ListCustomer = ""


            ' The method filters the DefaultView rather than selecting rows, so every
            ' DefaultView(0) read below is the first CustMaster row for this customer. For
            ' example, a text of " C001 " becomes the filter acc_id='C001'. Only that first row is
            ' used, even if the id matches more than one row.
            recFindCust.Tables("CustMaster").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "'"
            ' With no matching row, the method only shows a message. Every control keeps the value
            ' it had for the previously listed customer.
            If recFindCust.Tables("CustMaster").DefaultView.Count > 0 Then

                'Assign the textbox values
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("Active") = "Y" Then
                    ' Any Active value other than "Y" clears the box. When a CustLimit row exists,
                    ' its ISACTIVE flag later overwrites this check box, so that table decides the
                    ' final state.
                    ChkIsActive.Checked = True
                Else
                    ChkIsActive.Checked = False
                End If
                ' This line and the CASH_DISC, TRADE_DISC and STaxType reads take their values
                ' through Tables(0), but the row filter was set on CustMaster's view. These values
                ' come from the filtered customer only when CustMaster is the first table in the
                ' dataset.
                If recFindCust.Tables("CustMaster").Columns("TYPE_NAME") IsNot Nothing AndAlso Not IsDBNull(recFindCust.Tables(0).DefaultView(0).Item("TYPE_NAME")) Then
                    icmbCustSubType.Text = CStr(recFindCust.Tables(0).DefaultView(0).Item("TYPE_NAME"))
                Else
                    icmbCustSubType.Text = ""
                End If
                ' LST, CST, DLN and DLN1 are read without a column check, so CustMaster must
                ' contain these columns. A DBNull value is shown as an empty string. IIf evaluates
                ' both branches, which does no harm here because reading a DBNull item does not
                ' throw and the "" branch is taken.
                txtlst.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("LST")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("LST"))
                txtcst.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CST")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("CST"))
                txtdln.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN"))
                txtDln1.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN1")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN1"))
                ' DLN2 is optional in the dataset. A missing column clears the box, so no value is
                ' carried over from the previous customer.
                If recFindCust.Tables("CustMaster").Columns("DLN2") IsNot Nothing Then
                    txtdln2.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN2")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN2"))
                Else
                    txtdln2.Text = ""
                End If
                ' PAN_NO, CE_NO, CE_DIVISION and RANGE have no Else branch. When such a column is
                ' absent, its textbox keeps the text left by the previously listed customer.
                If recFindCust.Tables("CustMaster").Columns("PAN_NO") IsNot Nothing Then
                    txtpan_no.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("PAN_NO")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("PAN_NO"))
                End If
                If recFindCust.Tables("CustMaster").Columns("CE_NO") IsNot Nothing Then
                    txtce_no.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CE_NO")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("CE_NO"))
                End If
                If recFindCust.Tables("CustMaster").Columns("CE_DIVISION") IsNot Nothing Then
                    txtce_division.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CE_DIVISION")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("CE_DIVISION"))
                End If
                If recFindCust.Tables("CustMaster").Columns("RANGE") IsNot Nothing Then
                    txtrange.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("RANGE")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("RANGE"))
                End If

                ' The cheque deposit and ledger posting periods are required columns.
                ' LEDGER_POSTING_PERIOD is shown in txtClearancePeriod, not in a control named
                ' after posting.
                txtDepositPeriod.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CHEQUE_DEPOSIT_PERIOD")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("CHEQUE_DEPOSIT_PERIOD"))
                txtClearancePeriod.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("LEDGER_POSTING_PERIOD")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("LEDGER_POSTING_PERIOD"))

                ' Each validity date follows the same rule. A present, non-null value sets the
                ' picker's Value. A DBNull value or a missing column clears the picker's Checked
                ' state instead of setting a date. The code itself touches Checked only on those
                ' two paths.
                If recFindCust.Tables("CustMaster").Columns("LST_VALID_UPTO") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("LST_VALID_UPTO")) Then
                        DtpLstValidDate.Value = recFindCust.Tables("CustMaster").DefaultView(0).Item("LST_VALID_UPTO")
                    Else
                        DtpLstValidDate.Checked = False
                    End If
                Else
                    DtpLstValidDate.Checked = False
                End If

                If recFindCust.Tables("CustMaster").Columns("CST_VALID_UPTO") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CST_VALID_UPTO")) Then
                        DtpCstValidDate.Value = recFindCust.Tables("CustMaster").DefaultView(0).Item("CST_VALID_UPTO")
                    Else
                        DtpCstValidDate.Checked = False
                    End If
                Else
                    DtpCstValidDate.Checked = False
                End If

                ' The picker numbering is one ahead of the column suffix. DLN_VALID_UPTO goes to
                ' DtpDln1validDate, DLN1_VALID_UPTO to DtpDln2validDate, and DLN2_VALID_UPTO to
                ' DtpDln3validDate. Keep this mapping when adding licence fields.
                If recFindCust.Tables("CustMaster").Columns("DLN_VALID_UPTO") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN_VALID_UPTO")) Then
                        DtpDln1validDate.Value = recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN_VALID_UPTO")
                    Else
                        DtpDln1validDate.Checked = False
                    End If
                Else
                    DtpDln1validDate.Checked = False
                End If
                If recFindCust.Tables("CustMaster").Columns("DLN1_VALID_UPTO") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN1_VALID_UPTO")) Then
                        DtpDln2validDate.Value = recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN1_VALID_UPTO")
                    Else
                        DtpDln2validDate.Checked = False
                    End If
                Else
                    DtpDln2validDate.Checked = False
                End If
                If recFindCust.Tables("CustMaster").Columns("DLN2_VALID_UPTO") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN2_VALID_UPTO")) Then
                        DtpDln3validDate.Value = recFindCust.Tables("CustMaster").DefaultView(0).Item("DLN2_VALID_UPTO")
                    Else
                        DtpDln3validDate.Checked = False
                    End If
                Else
                    DtpDln3validDate.Checked = False
                End If

                ' A null discount and a missing column display differently. DBNull shows an empty
                ' box, while an absent CASH_DISC column shows "0" through VB's implicit
                ' number-to-string conversion. The same holds for TRADE_DISC below.
                If recFindCust.Tables("CustMaster").Columns("CASH_DISC") IsNot Nothing Then
                    txtCashDisc.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("CASH_DISC")), "", recFindCust.Tables(0).DefaultView(0).Item("CASH_DISC"))
                Else
                    txtCashDisc.Text = 0
                End If
                If recFindCust.Tables("CustMaster").Columns("TRADE_DISC") IsNot Nothing Then
                    txtTradeDisc.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("TRADE_DISC")), "", recFindCust.Tables(0).DefaultView(0).Item("TRADE_DISC"))
                Else
                    txtTradeDisc.Text = 0
                End If

                ' ISTAX_DISC is compared directly with "Y", with no DBNull guard. Any other value
                ' leaves the tax discount box unchecked.
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("ISTAX_DISC") = "Y" Then
                    chkTaxDiscount.Checked = True
                Else
                    chkTaxDiscount.Checked = False
                End If

                ' The special discount percentage depends on the same ISTAX_DISC flag. SP_DISC is
                ' shown only when the flag is "Y"; otherwise the box shows "0", whatever SP_DISC
                ' holds. For example, ISTAX_DISC='N' with SP_DISC=5 displays 0.
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("ISTAX_DISC") = "Y" Then
                    chkTaxDiscount.Checked = True
                    txtSplDiscPer.Text = recFindCust.Tables("CustMaster").DefaultView(0).Item("SP_DISC")
                Else
                    chkTaxDiscount.Checked = False
                    txtSplDiscPer.Text = 0
                End If

                ' An absent STaxType column or a null value both clear the sales tax combo.
                If recFindCust.Tables("CustMaster").Columns("STaxType") IsNot Nothing Then
                    icmbCust_STax.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("STaxType")), "", recFindCust.Tables(0).DefaultView(0).Item("STaxType"))
                Else
                    icmbCust_STax.Text = ""
                End If

                ' The three tax flags are applied in order: master, then MRP, then free goods. A
                ' DBNull flag skips its block, so those controls keep the previous customer's
                ' state. TaxOnMaster='Y' checks RdbTaxOnMaster, and any other non-null value
                ' unchecks it.
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("TaxOnMaster") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("TaxOnMaster")) Then
                        If recFindCust.Tables("CustMaster").DefaultView(0).Item("TaxOnMaster") = "Y" Then
                            RdbTaxOnMaster.Checked = True
                        Else
                            RdbTaxOnMaster.Checked = False
                        End If
                    End If
                End If

                If recFindCust.Tables("CustMaster").DefaultView(0).Item("TaxOnMRP") IsNot Nothing Then
                    ' The table is addressed as "Custmaster" here. ADO.NET table lookup by name
                    ' falls back to a case-insensitive match, so this reaches the same CustMaster
                    ' table.
                    If Not IsDBNull(recFindCust.Tables("Custmaster").DefaultView(0).Item("TaxOnMRP")) Then
                        If recFindCust.Tables("Custmaster").DefaultView(0).Item("TaxOnMRP") = "Y" Then
                            ' TaxOnMRP='Y' selects RdbOther and ticks ChkTaxOnMRP. This runs after
                            ' the master block, so a record with both TaxOnMaster and TaxOnMRP set
                            ' to "Y" ends with RdbOther set checked last.
                            RdbOther.Checked = True
                            ChkTaxOnMRP.Checked = True
                        Else
                            ' A non-"Y" MRP flag clears both RdbOther and ChkTaxOnMRP. The
                            ' free-goods block below can still set RdbOther again.
                            RdbOther.Checked = False
                            ChkTaxOnMRP.Checked = False
                        End If

                    End If
                End If
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("TaxOnFree") IsNot Nothing Then
                    If Not IsDBNull(recFindCust.Tables("Custmaster").DefaultView(0).Item("TaxOnFree")) Then
                        If recFindCust.Tables("Custmaster").DefaultView(0).Item("TaxOnFree") = "Y" Then
                            ' TaxOnFree='Y' also selects RdbOther. A non-"Y" value clears only
                            ' chkTaxonFree and leaves RdbOther as the MRP block left it. Example:
                            ' MRP='Y' and Free='N' gives RdbOther checked, ChkTaxOnMRP ticked and
                            ' chkTaxonFree clear.
                            RdbOther.Checked = True
                            chkTaxonFree.Checked = True
                        Else
                            chkTaxonFree.Checked = False
                        End If

                    End If
                End If
                ' When all three flags are "N", RdbOther is selected with both option boxes
                ' already cleared. Here the flags are read with different casing ("TaxonMaster",
                ' "TaxonFree"), which column lookup matches case-insensitively. A DBNull flag
                ' skips this check.
                With recFindCust.Tables("CustMaster").DefaultView(0)
                    If Not IsDBNull(.Item("TaxonMaster")) AndAlso .Item("TaxonMaster") = "N" Then
                        If Not IsDBNull(.Item("TaxOnMRP")) AndAlso Not IsDBNull(.Item("TaxonFree")) AndAlso .Item("TaxOnMRP") = "N" AndAlso .Item("TaxonFree") = "N" Then
                            RdbOther.Checked = True
                        End If
                    End If

                End With

                ' The master row's ACC_ADDR_ID chooses the billing target. "B" ticks
                ' bill-to-business and "D" ticks bill-to-destination. The two boxes can never both
                ' end up ticked, and any other code clears both.
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("ACC_ADDR_ID") = "B" Then
                    chkBillToBusiness.Checked = True
                Else
                    chkBillToBusiness.Checked = False
                End If
                If recFindCust.Tables("CustMaster").DefaultView(0).Item("ACC_ADDR_ID") = "D" Then
                    chkBillToDestination.Checked = True
                Else
                    chkBillToDestination.Checked = False
                End If

                ' Stockist and MT margins are required columns, and DBNull shows an empty box.
                txtStckMargin.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("STCK_MARGIN")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("STCK_MARGIN"))
                txtMTMargin.Text = IIf(IsDBNull(recFindCust.Tables("CustMaster").DefaultView(0).Item("MT_MARGIN")), "", recFindCust.Tables("CustMaster").DefaultView(0).Item("MT_MARGIN"))
                'Assign the grid values for Address
                recFindCust.Tables("CustType").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "' AND ACC_ADDR_ID='B'"
                ' This block fills the billing address from the customer's CustType row with
                ' ACC_ADDR_ID 'B'. Only the first such row is used. With no 'B' row, every billing
                ' control keeps its previous value.
                If recFindCust.Tables("CustType").DefaultView.Count > 0 Then
                    If recFindCust.Tables("CustType").Columns("PERSON") IsNot Nothing Then
                        txtbperson.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("PERSON")), "", recFindCust.Tables("CustType").DefaultView(0).Item("PERSON"))
                    Else
                        txtbperson.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("ADD1") IsNot Nothing Then
                        txtbadd1.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("ADD1")), "", recFindCust.Tables("CustType").DefaultView(0).Item("ADD1"))
                    Else
                        txtbadd1.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("ADD2") IsNot Nothing Then
                        txtbadd2.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("ADD2")), "", recFindCust.Tables("CustType").DefaultView(0).Item("ADD2"))
                    Else
                        txtbadd2.Text = ""
                    End If
                    ' CITY fills both the city textbox and the city combo; the second copy is at
                    ' cmbbCity below.
                    If recFindCust.Tables("CustType").Columns("CITY") IsNot Nothing Then
                        txtbcity.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("CITY")), "", recFindCust.Tables("CustType").DefaultView(0).Item("CITY"))
                    Else
                        txtbcity.Text = ""
                    End If
                    ' STATE_NAME is assigned with no column or DBNull check, so every address row
                    ' must carry a state name.
                    icmbbstate_id.Text = recFindCust.Tables("CustType").DefaultView(0).Item("STATE_NAME")
                    If recFindCust.Tables("CustType").Columns("PIN") IsNot Nothing Then
                        txtbpin.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("PIN")), "", recFindCust.Tables("CustType").DefaultView(0).Item("PIN"))
                    Else
                        txtbpin.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("TEL_NO") IsNot Nothing Then
                        txtbtel_no.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("TEL_NO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("TEL_NO"))
                    Else
                        txtbtel_no.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("FAX_NO") IsNot Nothing Then
                        txtbfax_no.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("FAX_NO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("FAX_NO"))
                    Else
                        txtbfax_no.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("EMAIL_ID") IsNot Nothing Then
                        txtbemail_id.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("EMAIL_ID")), "", recFindCust.Tables("CustType").DefaultView(0).Item("EMAIL_ID"))
                    Else
                        txtbemail_id.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("URL") IsNot Nothing Then
                        txtburl.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("URL")), "", recFindCust.Tables("CustType").DefaultView(0).Item("URL"))
                    Else
                        txtburl.Text = ""
                    End If

                    If recFindCust.Tables("CustType").Columns("CITY") IsNot Nothing Then
                        cmbbCity.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("CITY")), "", recFindCust.Tables("CustType").DefaultView(0).Item("CITY"))
                    Else
                        cmbbCity.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("GSTNO") IsNot Nothing Then
                        txtbGSTNo.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("GSTNO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("GSTNO"))
                    Else
                        txtbGSTNo.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("DISTANCE") IsNot Nothing Then
                        TxtbDistance.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("DISTANCE")), "", recFindCust.Tables("CustType").DefaultView(0).Item("DISTANCE"))
                    Else
                        TxtbDistance.Text = ""
                    End If
                    ' A null GST_TYPE is treated as "B", which clears the combo text and
                    ' selection. "R" shows Register, "N" shows Non-Register and "C" shows
                    ' Composite. Any other code, such as "X", matches no branch and leaves the
                    ' previous text in place.
                    If IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE")), "B", recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE")) <> "B" Then
                        If recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "R" Then
                            CmbbGSTType.Text = "Register"
                        ElseIf recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "N" Then
                            CmbbGSTType.Text = "Non-Register"
                        ElseIf recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "C" Then
                            CmbbGSTType.Text = "Composite"
                        End If
                    Else
                        CmbbGSTType.Text = ""
                        CmbbGSTType.SelectedIndex = -1
                    End If
                End If
                ' The same CustType view is re-filtered for the delivery address, replacing the
                ' billing filter. After return, the view holds only this customer's 'D' row.
                recFindCust.Tables("CustType").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "' AND ACC_ADDR_ID='D'"
                ' The delivery block mirrors the billing block field for field, writing to the
                ' d-prefixed controls. With no 'D' row, the delivery controls keep the previous
                ' customer's values.
                If recFindCust.Tables("CustType").DefaultView.Count > 0 Then
                    If recFindCust.Tables("CustType").Columns("PERSON") IsNot Nothing Then
                        txtdperson.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("PERSON")), "", recFindCust.Tables("CustType").DefaultView(0).Item("PERSON"))
                    Else
                        txtdperson.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("ADD1") IsNot Nothing Then
                        txtdadd1.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("ADD1")), "", recFindCust.Tables("CustType").DefaultView(0).Item("ADD1"))
                    Else
                        txtdadd1.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("ADD2") IsNot Nothing Then
                        txtdadd2.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("ADD2")), "", recFindCust.Tables("CustType").DefaultView(0).Item("ADD2"))
                    Else
                        txtdadd2.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("CITY") IsNot Nothing Then
                        txtdcity.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("CITY")), "", recFindCust.Tables("CustType").DefaultView(0).Item("CITY"))
                    Else
                        txtdcity.Text = ""
                    End If
                    ' As for billing, STATE_NAME is read with no DBNull check.
                    icmbdstate_id.Text = recFindCust.Tables("CustType").DefaultView(0).Item("STATE_NAME")
                    If recFindCust.Tables("CustType").Columns("PIN") IsNot Nothing Then
                        txtdpin.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("PIN")), "", recFindCust.Tables("CustType").DefaultView(0).Item("PIN"))
                    Else
                        txtdpin.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("TEL_NO") IsNot Nothing Then
                        txtdtel_no.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("TEL_NO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("TEL_NO"))
                    Else
                        txtdtel_no.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("FAX_NO") IsNot Nothing Then
                        txtdfax_no.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("FAX_NO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("FAX_NO"))
                    Else
                        txtdfax_no.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("EMAIL_ID") IsNot Nothing Then
                        txtdemail_id.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("EMAIL_ID")), "", recFindCust.Tables("CustType").DefaultView(0).Item("EMAIL_ID"))
                    Else
                        txtdemail_id.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("URL") IsNot Nothing Then
                        txtdurl.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("URL")), "", recFindCust.Tables("CustType").DefaultView(0).Item("URL"))
                    Else
                        txtdurl.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("CITY") IsNot Nothing Then
                        cmbdCity.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("CITY")), "", recFindCust.Tables("CustType").DefaultView(0).Item("CITY"))
                    Else
                        cmbdCity.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("GSTNO") IsNot Nothing Then
                        txtdGSTNo.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("GSTNO")), "", recFindCust.Tables("CustType").DefaultView(0).Item("GSTNO"))
                    Else
                        txtdGSTNo.Text = ""
                    End If
                    If recFindCust.Tables("CustType").Columns("DISTANCE") IsNot Nothing Then
                        TxtdDistance.Text = IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("DISTANCE")), "", recFindCust.Tables("CustType").DefaultView(0).Item("DISTANCE"))
                    Else
                        TxtdDistance.Text = ""
                    End If
                    ' The delivery GST type uses the same codes and the same null-as-"B" rule as
                    ' the billing address.
                    If IIf(IsDBNull(recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE")), "B", recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE")) <> "B" Then
                        If recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "R" Then
                            CmbdGSTType.Text = "Register"
                        ElseIf recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "N" Then
                            CmbdGSTType.Text = "Non-Register"
                        ElseIf recFindCust.Tables("CustType").DefaultView(0).Item("GST_TYPE") = "C" Then
                            CmbdGSTType.Text = "Composite"
                        End If
                    Else
                        CmbdGSTType.Text = ""
                        CmbdGSTType.SelectedIndex = -1
                    End If
                End If

                'Assign the grid values for Limit, bank and Transporter
                If recFindCust.Tables.Count > 0 Then
                    ' Credit, dispatch and payment settings come from the first CustLimit row for
                    ' the customer. When there is none, this whole group, including the later
                    ' ISACTIVE override, is skipped and the controls keep their old values.
                    recFindCust.Tables("CustLimit").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "'"
                    If recFindCust.Tables("CustLimit").DefaultView.Count > 0 Then
                        ' The limits and days are shown as stored, and DBNull gives an empty box.
                        txtcust_credit_limit.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_CREDIT_LIMIT")), "", recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_CREDIT_LIMIT"))
                        txtcust_credit_days.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_CREDIT_DAYS")), "", recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_CREDIT_DAYS"))
                        txtcust_min_desp_limit.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_MIN_DESP_LIMIT")), "", recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_MIN_DESP_LIMIT"))
                        txtcust_max_inv_limit.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_MAX_INV_LIMIT")), "", recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_MAX_INV_LIMIT"))
                        ' Octroi and overdue interest default to "0" rather than "" when null.
                        ' This differs from the credit fields above.
                        txtOctroi.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("OCTROI")), "0", recFindCust.Tables("CustLimit").DefaultView(0).Item("OCTROI"))
                        TxtInterest.Text = IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("OVERDUE_INTEREST")), "0", recFindCust.Tables("CustLimit").DefaultView(0).Item("OVERDUE_INTEREST"))

                        ' Transporter
                        icmb3TransporterID.SelectedItem = Nothing
                        ' The combo is reset before the checks so that a transporter picked for an
                        ' earlier customer cannot remain. A name is shown only when both the
                        ' TRANSPORTER_ID and TRANSPORTER_NAME columns exist and both values are
                        ' non-null.
                        icmb3TransporterID.Text = ""
                        If recFindCust.Tables("CustLimit").Columns("TRANSPORTER_ID") IsNot Nothing Then
                            If recFindCust.Tables("CustLimit").Columns("TRANSPORTER_NAME") IsNot Nothing Then
                                If IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("TRANSPORTER_ID")) Then
                                    icmb3TransporterID.Text = ""
                                ElseIf IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("TRANSPORTER_NAME")) Then
                                    icmb3TransporterID.Text = ""
                                Else
                                    icmb3TransporterID.Text = recFindCust.Tables("CustLimit").DefaultView(0).Item("TRANSPORTER_NAME")
                                End If
                            Else
                                icmb3TransporterID.Text = ""
                            End If
                        Else
                            icmb3TransporterID.Text = ""
                        End If

                        ' Bank Account
                        icmbBankBook.SelectedIndex = -1
                        ' The bank book follows the same rule as the transporter. BANKNAME is
                        ' shown only when both bank columns exist and neither BANK_ACC_ID nor
                        ' BANKNAME is null; otherwise the combo stays blank.
                        icmbBankBook.Text = ""
                        If recFindCust.Tables("CustLimit").Columns("BANK_ACC_ID") IsNot Nothing Then
                            If recFindCust.Tables("CustLimit").Columns("BANKNAME") IsNot Nothing Then
                                If IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("BANK_ACC_ID")) Then
                                    icmbBankBook.Text = ""
                                ElseIf IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("BANKNAME")) Then
                                    icmbBankBook.Text = ""
                                Else
                                    icmbBankBook.Text = recFindCust.Tables("CustLimit").DefaultView(0).Item("BANKNAME")
                                End If
                            Else
                                icmbBankBook.Text = ""
                            End If
                        Else
                            icmbBankBook.Text = ""
                        End If
                        ' The territory name comes from Territory.xml, which is read from disk on
                        ' every call. The folder string is concatenated directly, so
                        ' gstrFilePath_IbisParameter must end with a path separator. A missing or
                        ' unreadable file raises an exception and ends in the Catch block.
                        Dim dstTerritory As New DataSet
                        dstTerritory.ReadXml(gstrFilePath_IbisParameter & "Territory.xml")
                        If dstTerritory.Tables.Count > 0 Then
                            ' The customer's CUST_MKTH_ANAL_ID is matched against MKTH_ANAL_ID in
                            ' the file's first table. No match clears the territory combo. A file
                            ' with no tables leaves the combo untouched.
                            dstTerritory.Tables(0).DefaultView.RowFilter = "MKTH_ANAL_ID='" & recFindCust.Tables("CustLimit").DefaultView(0).Item("CUST_MKTH_ANAL_ID") & "'"
                            If dstTerritory.Tables(0).DefaultView.Count > 0 Then
                                icmbcust_mkth_anal_id.Text = dstTerritory.Tables(0).DefaultView(0).Item("MKTH_ANAL_NAME")
                            Else
                                icmbcust_mkth_anal_id.Text = ""
                            End If
                        End If
                        ' A null CQ_DD is treated as "N", which clears the mandatory payment
                        ' combo. "D" shows "D.D" and "C" shows "Cheque". Any other code leaves the
                        ' combo's previous text.
                        If IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("CQ_DD")), "N", recFindCust.Tables("CustLimit").DefaultView(0).Item("CQ_DD")) <> "N" Then
                            If recFindCust.Tables("CustLimit").DefaultView(0).Item("CQ_DD") = "D" Then
                                cmbMandatory.Text = "D.D"
                            ElseIf recFindCust.Tables("CustLimit").DefaultView(0).Item("CQ_DD") = "C" Then
                                cmbMandatory.Text = "Cheque"
                            End If
                        Else
                            cmbMandatory.Text = ""
                            cmbMandatory.SelectedIndex = -1
                        End If
                        ' This flag overrides the CustMaster Active value set at the start.
                        ' Example: Active='Y' with ISACTIVE='N' ends with the box unchecked. A
                        ' null ISACTIVE counts as "N".
                        If IIf(IsDBNull(recFindCust.Tables("CustLimit").DefaultView(0).Item("ISACTIVE")), "N", recFindCust.Tables("CustLimit").DefaultView(0).Item("ISACTIVE")) = "Y" Then
                            ChkIsActive.Checked = True
                        Else
                            ChkIsActive.Checked = False
                        End If
                    End If
                End If
                ' Setting Rows to 1 and then 2 discards all earlier data rows. This leaves the
                ' header row plus one empty row, which is what the grid shows when the customer
                ' has no bank accounts. blnIsInEnterCell is cleared before the grid is refilled.
                flxBankDetails.Rows = 1
                flxBankDetails.Rows = 2
                blnIsInEnterCell = False
                If recFindCust.Tables.Count > 0 Then
                    ' The BankAccounts table must exist in the dataset. An empty table skips the
                    ' loop and keeps the single blank row.
                    If recFindCust.Tables("BankAccounts").Rows.Count > 0 Then
                        recFindCust.Tables("BankAccounts").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "'"
                        If recFindCust.Tables("BankAccounts").DefaultView.Count > 0 Then
                            ' The grid grows one row per account, and row 0 is the header.
                            ' Example: three accounts set Rows to 2, 3 and then 4, with the data
                            ' in rows 1 to 3. Only columns 1, 4 and 5 are written, so columns 2
                            ' and 3 stay blank for loaded rows.
                            For IntRows = 0 To recFindCust.Tables("BankAccounts").DefaultView.Count - 1
                                flxBankDetails.Rows = IntRows + 2
                                flxBankDetails.TextMatrix(IntRows + 1, 1) = recFindCust.Tables("BankAccounts").DefaultView(IntRows).Item("Bank_Name")
                                If recFindCust.Tables("BankAccounts").Columns("BANK_BRANCH") IsNot Nothing Then
                                    ' BANK_BRANCH is optional in the dataset, and a missing column
                                    ' leaves column 4 empty. Bank_Name and Bank_AccNo are required
                                    ' and are read with no DBNull check.
                                    flxBankDetails.TextMatrix(IntRows + 1, 4) = recFindCust.Tables("BankAccounts").DefaultView(IntRows).Item("BANK_BRANCH")
                                Else
                                    flxBankDetails.TextMatrix(IntRows + 1, 4) = ""
                                End If
                                flxBankDetails.TextMatrix(IntRows + 1, 5) = recFindCust.Tables("BankAccounts").DefaultView(IntRows).Item("Bank_AccNo")
                            Next
                        End If
                    End If
                End If
                'end of coding for grid display
                fgrSmanPool.Rows = 1
                ' The sales staff grid is cleared the same way, keeping the header plus one blank
                ' row.
                fgrSmanPool.Rows = 2
                If recFindCust.Tables.Count > 0 Then
                    If recFindCust.Tables("FSODetails").Rows.Count > 0 Then
                        recFindCust.Tables("FSODetails").DefaultView.RowFilter = "acc_id='" & Trim(txtacc_id.Text) & "'"
                        'show the details of FSO in grid
                        If recFindCust.Tables("FSODetails").DefaultView.Count > 0 Then
                            ' Each staff row gets its id, name and ratio share in columns 1 to 3,
                            ' starting at grid row 1. Example: two FSODetails rows leave Rows at
                            ' 3.
                            For IntRows = 0 To recFindCust.Tables("FSODetails").DefaultView.Count - 1
                                fgrSmanPool.Rows = IntRows + 2
                                fgrSmanPool.TextMatrix(IntRows + 1, 1) = recFindCust.Tables("FSODetails").DefaultView(IntRows).Item("SMAN_ID")
                                fgrSmanPool.TextMatrix(IntRows + 1, 2) = recFindCust.Tables("FSODetails").DefaultView(IntRows).Item("SMAN_NAME")
                                fgrSmanPool.TextMatrix(IntRows + 1, 3) = recFindCust.Tables("FSODetails").DefaultView(IntRows).Item("RATIO")

                            Next
                        Else
                            ' With no staff for this customer, the grid stays at the header plus
                            ' one empty row.
                            fgrSmanPool.Rows = 2
                        End If
                        'end of coding for grid display
                    End If
                End If
                ' The legal tab is filled only when the global setting equals "TRUE", ignoring
                ' case. The grid binds to dstdetails, a full copy of the dataset made by
                ' DataSet.Copy, rather than to the caller's tables. SetGrid runs after the binding
                ' so it can work on the bound columns. An empty Details table leaves the grid's
                ' earlier binding in place.
                If UCase(gstrViewLegalTabinCustomerMaster) = "TRUE" Then
                    If recFindCust.Tables("Details").Rows.Count > 0 Then
                        dstdetails = recFindCust.Copy
                        dgrdDetails.DataSource = dstdetails.Tables("Details")
                        dgrdDetails.AllowUserToDeleteRows = False
                        dgrdDetails.AllowUserToResizeRows = False
                        dgrdDetails.ReadOnly = True
                        SetGrid()
                    End If
                End If
                If UCase(gstrViewHierarchyTabinCustomerMaster) = "TRUE" Then
                    If recFindCust.Tables("CustHierarchy").Rows.Count > 0 Then

                        ' MENTIS BUG : 0000209 : 6.Customer Master - Verify wether taxonmaster data is showing after clicking a record of customer name starting with char A-note(taxonmaster,taxonmrp,taxonfree)

                        dgrvCustHierarchy.DataSource = Nothing
                        ' Unlike the legal and margin grids, this grid binds straight to
                        ' recFindCust's table without a copy. Clearing DataSource first makes the
                        ' grid rebind to the new table. No acc_id filter is applied here, so the
                        ' grid shows whatever rows CustHierarchy holds.
                        dgrvCustHierarchy.DataSource = recFindCust.Tables("CustHierarchy")
                        dgrvCustHierarchy.AllowUserToAddRows = False
                        dgrvCustHierarchy.AllowUserToDeleteRows = False
                        dgrvCustHierarchy.AllowUserToResizeColumns = False
                        dgrvCustHierarchy.ReadOnly = True
                        'Grid Hierarchy
                        With dgrvCustHierarchy
                            ' The named columns, PROD_ANAL_NAME, Territory Name, PROD_ANAL_ID and
                            ' MKTH_ANAL_ID, must all exist in CustHierarchy, or this sizing
                            ' throws. The two id columns are hidden, leaving only the names
                            ' visible.
                            .RowHeadersWidth = 20
                            .Columns("PROD_ANAL_NAME").Width = 200
                            .Columns("Territory Name").Width = 200
                            .Columns("PROD_ANAL_ID").Visible = False
                            .Columns("MKTH_ANAL_ID").Visible = False
                        End With
                    End If
                End If
                ' The MT margin tab follows the legal tab's pattern. It runs behind its own global
                ' flag, binds to another full copy held in dstMTdetails, and calls SetMTGrid after
                ' binding.
                If UCase(gstrViewMTMarginTabinCustomerMaster) = "TRUE" Then
                    If recFindCust.Tables("MTMargin").Rows.Count > 0 Then
                        dstMTdetails = recFindCust.Copy
                        dgrdMTMargin.DataSource = dstMTdetails.Tables("MTMargin")
                        dgrdMTMargin.AllowUserToDeleteRows = False
                        dgrdMTMargin.AllowUserToResizeRows = False
                        dgrdMTMargin.ReadOnly = True
                        SetMTGrid()
                    End If
                End If
            Else
                ' This is the only path with no matching CustMaster row. The function still
                ' returns "" after the message.
                MsgBox("No Data Available.", MsgBoxStyle.Critical, "Message")
            End If
        Catch ex As Exception
            ' The thrown ApplicationException message joins the original message, a line break,
            ' the form's type name and the failing method name from TargetSite. Example: "Cannot
            ' find column X." followed by "FrmCustomer:" and the method name.
            ListCustomer = ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
#End Region
End Class

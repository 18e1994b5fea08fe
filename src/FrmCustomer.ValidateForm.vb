Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

#Region "Functions"
    ''' <summary>
    ''' Decides whether the customer form may be saved, returning True only when every check passes.
    ''' The checks run in a fixed order: code and name, location, team and type, then limits and
    ''' margins, the bank grid, the field officer grid, regions and bill-to, registrations and tax
    ''' base, payment mode, GST numbers and PIN codes. The first failure shows a message, switches
    ''' to the right tab and focuses the field, then leaves with False. Two steps reach outside the
    ''' form: the duplicate-code check queries the database through bsCustomer, and the field
    ''' officer check can rewrite the grid's ratio column. Any exception is rethrown as an
    ''' ApplicationException.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Try
            Dim i, f, p, ms, mi, mt, MM As Integer
            Dim o As New BusServices.bsCustomer
            ' The result starts as False, so every Exit Try below reports failure. Only the
            ' assignment just before the Catch turns it True.
            ValidateForm = False
            ' When an existing record is being deactivated, every other check is skipped. An
            ' inactive customer can therefore be saved while other fields are blank.
            If _StrMode = "UPDATE" And ChkIsActive.Checked = False Then
                ValidateForm = True
                Exit Try
            End If
            ' Because the text is trimmed first, a code made only of spaces counts as empty. The
            ' box is then cleared so those spaces do not stay behind.
            If Trim(TxtCustCode.Text) = "" Then
                MsgBox("Enter Customer Code", MsgBoxStyle.Information, "Message")
                TxtCustCode.Text = ""
                TxtCustCode.Focus()
                Exit Try
            End If
            ' The existence check runs only when adding. In update mode the code already belongs
            ' to the record being edited.
            If _StrMode = "ADD" AndAlso icmbloc_id.SelectedItem IsNot Nothing Then
                ' Asks the database whether an account of type 'D' with this code already exists
                ' at the selected location, using the location's col2 as the key. Single quotes in
                ' the code are doubled so they stay inside the SQL string literal.
                Dim exists As Boolean = o.BlnExecuteQry("SELECT * FROM " & "sndAccounts" & " WHERE LOC_ID='" & icmbloc_id.SelectedItem.col2 & "' AND ACC_CODE = '" & Replace(Trim(TxtCustCode.Text), "'", "''") & "' and ACC_TYPE='D'")
                If exists Then
                    MsgBox("Entered Customer Code already exists.", MsgBoxStyle.Information, "Message")
                    TxtCustCode.Focus()
                    Exit Try
                End If
            End If
            If Trim(txtacc_name.Text) = "" Then
                MsgBox("Enter Customer Name ", MsgBoxStyle.Information, "Message")
                txtacc_name.Focus()
                Exit Try
            End If
            ' A location is rejected both when nothing is selected and when the selected item's
            ' col1 is empty. Focus is only attempted while the combo is visible.
            If icmbloc_id.SelectedItem Is Nothing Then
                MsgBox("Select a Location", MsgBoxStyle.Information, "Message")
                If icmbloc_id.Visible Then icmbloc_id.Focus()
                Exit Try
            ElseIf icmbloc_id.SelectedItem.col1 = "" Then
                MsgBox("Select a Location", MsgBoxStyle.Information, "Message")
                If icmbloc_id.Visible Then icmbloc_id.Focus()
                Exit Try
            End If
            ' The team combo follows the same rule as location: no selection or an item with an
            ' empty col1 fails. Only the order of the branches differs.
            If icmbTeam.SelectedItem IsNot Nothing Then

                If icmbTeam.SelectedItem.col1 = "" Then
                    MsgBox("Select a Team", MsgBoxStyle.Information, "Message")
                    If icmbTeam.Visible Then icmbTeam.Focus()
                    Exit Try
                End If
            Else
                MsgBox("Select a Team", MsgBoxStyle.Information, "Message")
                If icmbTeam.Visible Then icmbTeam.Focus()
                Exit Try

            End If

            ' The General tab is selected before Focus is called, so the type combo is on the
            ' visible page when it takes focus.
            If icmb3cust_type_id.SelectedItem Is Nothing Then
                MsgBox("Select a valid Customer Type", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = General
                icmb3cust_type_id.Focus()
                Exit Try
            ElseIf icmb3cust_type_id.SelectedItem.col1 = "" Then
                MsgBox("Select a valid Customer Type", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = General
                icmb3cust_type_id.Focus()
                Exit Try
            End If
            ' A credit limit is required for every customer type except those whose col2 is "03"
            ' or "04". Val turns blank or non-numeric text into 0, so "abc", "0" and an empty box
            ' all fail the check below.
            If (icmb3cust_type_id.SelectedItem.col2 <> "03" And icmb3cust_type_id.SelectedItem.col2 <> "04") Then
                If txtcust_credit_limit.Text = "" Or Val(txtcust_credit_limit.Text) = 0 Then
                    MsgBox("Credit Limit For Customer is Missing.", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    txtcust_credit_limit.Focus()
                    Exit Try
                End If
            End If
            ' When gstrMTPrice reads "true" in any letter case, only type col2 "6" may carry a
            ' margin. For example, a type with col2 "02" and a stockist margin of 2.5 is rejected,
            ' and the cursor goes to the stockist box even when only the MT margin is non-zero.
            If (icmb3cust_type_id.SelectedItem.col2 <> "6" And (UCase(gstrMTPrice) = "TRUE")) Then
                If Val(txtStckMargin.Text) <> 0 Or Val(txtMTMargin.Text) <> 0 Then
                    MsgBox("Stockist Margin Or MT Margin should be zero for Customer Type : " & icmb3cust_type_id.Text, MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    txtStckMargin.Focus()
                    Exit Try
                End If
            End If
            ' Zero in either limit means no limit, so the limits are compared only when both are
            ' set. A maximum of 500 with a minimum of 1000 is rejected, while a maximum of 0 with
            ' a minimum of 1000 passes.
            If Val(txtcust_max_inv_limit.Text) <> 0 And Val(txtcust_min_desp_limit.Text) <> 0 Then
                If (Val(txtcust_max_inv_limit.Text) < Val(txtcust_min_desp_limit.Text)) Then
                    MsgBox("Max Invoice Limit Can Not Be Less than Min Invoice Limit.", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    txtcust_max_inv_limit.Focus()
                    Exit Try
                End If
            End If
            ' The message takes its wording from lblMkthAtrb, so the prompt always names whatever
            ' that label shows.
            If icmbcust_mkth_anal_id.SelectedItem IsNot Nothing Then
                If icmbcust_mkth_anal_id.SelectedItem.col1 = "" Then
                    MsgBox("Select a valid " & lblMkthAtrb.Text, MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    icmbcust_mkth_anal_id.Focus()
                    Exit Try
                End If
            Else
                MsgBox("Select a valid " & lblMkthAtrb.Text, MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = General
                icmbcust_mkth_anal_id.Focus()
                Exit Try
            End If

            ' Data rows start at 1 because row 0 of the grid is the header. At least one row must
            ' have text in column 1. No control is focused on failure; only the tab changes.
            p = 0
            For ms = 1 To flxBankDetails.Rows - 1
                If flxBankDetails.get_TextMatrix(ms, 1) <> "" Then p = p + 1
            Next
            If p = 0 Then
                MsgBox("Bank Details Missing!", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = General
                Exit Try
            End If


            ' Every row with column 1 filled is checked for columns 4 and 5. When column 4 is blank
            ' the branch-name message appears. When column 4 is filled but column 5 is blank the
            ' account-number message appears. Values are trimmed here, so a cell of spaces counts
            ' as empty.
            For ms = 1 To flxBankDetails.Rows - 1
                If Trim(flxBankDetails.get_TextMatrix(ms, 1)) <> "" And Trim(flxBankDetails.get_TextMatrix(ms, 4)) = "" Then
                    MsgBox("Incomplete Row in Bank Details : BranchName =  ?", MsgBoxStyle.Information, "Message")
                    Exit Try
                ElseIf Trim(flxBankDetails.get_TextMatrix(ms, 1)) <> "" And (Trim(flxBankDetails.get_TextMatrix(ms, 4)) <> "" And Trim(flxBankDetails.get_TextMatrix(ms, 5)) = "") Then
                    MsgBox("Incomplete Row in Bank Details : AccountNo =  ?", MsgBoxStyle.Information, "Message")
                    Exit Try
                End If
            Next
            ' Each complete row is compared with every later row on columns 1, 4 and 5, which
            ' takes quadratic time in the number of rows. The comparison is exact and untrimmed,
            ' so values that differ only in case or spacing are not treated as duplicates.
            For mi = 1 To flxBankDetails.Rows - 1
                If flxBankDetails.get_TextMatrix(mi, 1) <> "" And flxBankDetails.get_TextMatrix(mi, 4) <> "" And flxBankDetails.get_TextMatrix(mi, 5) <> "" Then
                    For mt = mi + 1 To flxBankDetails.Rows - 1
                        If flxBankDetails.get_TextMatrix(mi, 1) = flxBankDetails.get_TextMatrix(mt, 1) And flxBankDetails.get_TextMatrix(mi, 4) = flxBankDetails.get_TextMatrix(mt, 4) And flxBankDetails.get_TextMatrix(mi, 5) = flxBankDetails.get_TextMatrix(mt, 5) Then
                            MsgBox("Duplicate Entries Not Allowed In Bank Details.", MsgBoxStyle.Information, "Message")
                            tabCustomerDet.SelectedTab = General
                            Exit Try
                        End If
                    Next mt
                    Dim oTest As New BusServices.bsCustomer
                End If
            Next mi

            ' When the field-officer feature is on, at least one row needs both column 1 and
            ' column 2 filled. Otherwise no officer is counted.
            If FieldOfficer = True Then
                f = 0
                For ms = 1 To fgrSmanPool.Rows - 1
                    If fgrSmanPool.get_TextMatrix(ms, 2) <> "" And fgrSmanPool.get_TextMatrix(ms, 1) <> "" Then f = f + 1
                Next
                If f < 1 Then
                    MsgBox("Select a valid FSO", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    If icmbfgrSmanPool.Visible Then icmbfgrSmanPool.Focus()
                    Exit Try
                End If
            End If
            If FieldOfficer = True Then
                ' i counts the rows with column 2 filled. The even-split branch below uses it as
                ' the divisor.
                i = 0
                For ms = 1 To fgrSmanPool.Rows - 1
                    If fgrSmanPool.get_TextMatrix(ms, 2) <> "" Then i = i + 1
                Next
                If i = 0 Then
                    MsgBox("Field Officer Missing!", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = General
                    If icmbfgrSmanPool.Enabled And icmbfgrSmanPool.Visible Then icmbfgrSmanPool.Focus()
                    Exit Try
                End If
                ' Without system ratios, column 3 of each row naming an officer is set to 100 / i.
                ' With i = 4, each such cell becomes 25. This writes into the grid, so the form's
                ' contents change as a result of validation.
                If Not SystemFSORatio Then
                    For ms = 1 To fgrSmanPool.Rows - 1
                        If fgrSmanPool.get_TextMatrix(ms, 2) <> "" Then fgrSmanPool.set_TextMatrix(ms, 3, 100 / i)
                    Next
                Else
                    ' With system ratios, every row that names an officer needs a non-zero ratio.
                    ' Val turns blank or non-numeric text into 0, so both are rejected. The row
                    ' number in the message is the grid row index, which starts at 1 under the
                    ' header.
                    For ms = 1 To fgrSmanPool.Rows - 1
                        If fgrSmanPool.get_TextMatrix(ms, 2) <> "" Then
                            If fgrSmanPool.get_TextMatrix(ms, 3) = "" Or Val(fgrSmanPool.get_TextMatrix(ms, 3)) = 0 Then
                                If Val(fgrSmanPool.get_TextMatrix(ms, 3)) = 0 Then
                                    MsgBox("Enter Ratio In Row " & ms, MsgBoxStyle.Information, "Message")
                                    If txtfgrSmanPool.Visible Then txtfgrSmanPool.Focus()
                                    Exit Try
                                End If
                            End If
                        End If
                    Next
                    ' The ratios must add up to exactly 100, as reported by BalanceRatio. Any
                    ' other total, such as 60 + 30 = 90, stops the save.
                    If BalanceRatio() <> 100 Then
                        MsgBox("Please check the Ratio %", MsgBoxStyle.Information, "Message")
                        Exit Try
                    End If
                End If
                ' A duplicate here means rows where columns 1, 2 and 3 all match, counting only
                ' rows where all three are filled. The same officer listed with two different
                ' ratios is therefore not flagged.
                For ms = 1 To fgrSmanPool.Rows - 1
                    If fgrSmanPool.get_TextMatrix(ms, 2) <> "" And fgrSmanPool.get_TextMatrix(ms, 3) <> "" And fgrSmanPool.get_TextMatrix(ms, 1) <> "" Then
                        For MM = ms + 1 To fgrSmanPool.Rows - 1
                            If fgrSmanPool.get_TextMatrix(ms, 2) = fgrSmanPool.get_TextMatrix(MM, 2) And fgrSmanPool.get_TextMatrix(ms, 3) = fgrSmanPool.get_TextMatrix(MM, 3) And fgrSmanPool.get_TextMatrix(ms, 1) = fgrSmanPool.get_TextMatrix(MM, 1) Then
                                MsgBox("Duplicate Entries Not Allowed In Field Officer Details.", MsgBoxStyle.Information, "Message")
                                tabCustomerDet.SelectedTab = General
                                If icmbfgrSmanPool.Enabled And icmbfgrSmanPool.Visible Then icmbfgrSmanPool.Focus()
                                Exit Try
                            End If
                        Next MM
                        Dim strAccId As String
                        If txtacc_id.Text <> "New" Then strAccId = txtacc_id.Text Else strAccId = ""
                        Dim mkId As String
                        If icmbcust_mkth_anal_id.SelectedItem IsNot Nothing Then
                            If icmbcust_mkth_anal_id.SelectedItem.col1 <> "" Then
                                mkId = icmbcust_mkth_anal_id.SelectedItem.col2
                            Else
                                mkId = ""
                            End If
                        Else
                            mkId = ""
                        End If

                    End If
                Next
            End If
            ' The business and delivery regions must each have a selection whose col1 is
            ' non-empty. On failure the Address tab is brought forward.
            If icmbbstate_id.SelectedItem Is Nothing Then
                MsgBox("Select a valid Business Region.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                icmbbstate_id.Focus()
                Exit Try
            ElseIf icmbbstate_id.SelectedItem.col1 = "" Then
                MsgBox("Select a valid Business Region.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                icmbbstate_id.Focus()
                Exit Try
            End If
            If icmbdstate_id.SelectedItem Is Nothing Then
                MsgBox("Select a valid Delivery Region.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                icmbdstate_id.Focus()
                Exit Try
            ElseIf icmbdstate_id.SelectedItem.col1 = "" Then
                MsgBox("Select a valid Delivery Region.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                icmbdstate_id.Focus()
                Exit Try
            End If
            ' At least one bill-to box must be ticked. When both are ticked, the tax-base rule
            ' below follows the delivery region.
            If chkBillToBusiness.Checked = False And chkBillToDestination.Checked = False Then
                MsgBox("Bill To is Missing.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                chkBillToBusiness.Focus()
                Exit Try
            End If
            ' The four registration fields are compared with "" without trimming, so a value made
            ' only of spaces passes.
            If txtlst.Text = "" Then
                MsgBox("LST For Customer is Missing.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                txtlst.Focus()
                Exit Try
            End If
            If txtcst.Text = "" Then
                MsgBox("CST For Customer is Missing.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                txtcst.Focus()
                Exit Try
            End If
            If txtdln.Text = "" Then
                MsgBox("DLN No 1 For Customer is Missing.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                txtdln.Focus()
                Exit Try
            End If
            If txtDln1.Text = "" Then
                MsgBox("DLN No 2 For Customer is Missing.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                txtDln1.Focus()
                Exit Try
            End If
            ' The tax classification must hold a real item before the tax-base rule below reads
            ' its text.
            If icmbtax_base.SelectedItem Is Nothing Then
                MsgBox("Select a valid Tax Classification.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                icmbtax_base.Focus()
                Exit Try
            ElseIf icmbtax_base.SelectedItem.col1 = "" Then
                MsgBox("Select a valid Tax Classification.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                icmbtax_base.Focus()
                Exit Try
            End If
            ' The bill-to state is the delivery region's col2 when billing to destination,
            ' otherwise the business region's col2. It is compared with the location's col3. A
            ' matching state forbids "Outside" and a different state requires it. For example,
            ' equal codes with "Outside" selected are rejected. This branch compares the values as
            ' they are.
            If chkBillToDestination.Checked = True Then
                If icmbdstate_id.SelectedItem.col2 = icmbloc_id.SelectedItem.col3 Then
                    If icmbtax_base.Text = "Outside" Then
                        MsgBox("With Same Location State and BillTo State, Tax Base Can Not Be 'Outside'", MsgBoxStyle.Information, "Message")
                        tabCustomerDet.SelectedTab = Registration
                        icmbtax_base.Focus()
                        Exit Try
                    End If
                Else
                    If icmbtax_base.Text <> "Outside" Then
                        MsgBox("With Different Location State and BillTo State, Tax Base Should Be 'Outside'", MsgBoxStyle.Information, "Message")
                        tabCustomerDet.SelectedTab = Registration
                        icmbtax_base.Focus()
                        Exit Try
                    End If
                End If
            Else
                ' The business-region branch trims both state codes before comparing them, so
                ' trailing spaces do not make the states differ.
                If Trim(icmbbstate_id.SelectedItem.col2) = Trim(icmbloc_id.SelectedItem.col3) Then
                    If icmbtax_base.Text = "Outside" Then
                        MsgBox("With Same Location State and BillTo State, Tax Base Can Not Be 'Outside'", MsgBoxStyle.Information, "Message")
                        tabCustomerDet.SelectedTab = Registration
                        icmbtax_base.Focus()
                        Exit Try
                    End If
                Else
                    If icmbtax_base.Text <> "Outside" Then
                        MsgBox("With Different Location State and BillTo State, Tax Base Should Be 'Outside'", MsgBoxStyle.Information, "Message")
                        tabCustomerDet.SelectedTab = Registration
                        icmbtax_base.Focus()
                        Exit Try
                    End If
                End If
            End If
            ' A blank payment mode is allowed. Text that matches no list item leaves SelectedItem
            ' as Nothing and is rejected.
            If cmbMandatory.Text <> "" Then
                If cmbMandatory.SelectedItem Is Nothing Then
                    MsgBox("Select Valid Payment Mode", MsgBoxStyle.Information, "Message")
                    Exit Try
                End If
            End If
            ' One of the two tax-detail radio buttons must be chosen. Neither is selected by this
            ' method.
            If Not RdbOther.Checked And Not RdbTaxOnMaster.Checked Then
                MsgBox("Select Atleast one Tax Details", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Registration
                Exit Try
            End If
            ' A blank business GST number is rejected when the GST type value is "R" or "C" or no
            ' type is selected. Only other type values, such as "N", allow the number to stay
            ' blank.
            If LTrim(RTrim(txtbGSTNo.Text)) = "" Then
                If CmbbGSTType.SelectedValue = "R" Or CmbbGSTType.SelectedValue = "C" Or CmbbGSTType.SelectedIndex = -1 Then
                    MsgBox("ENTER GST NO. ", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = Address
                    txtbGSTNo.Focus()
                    Exit Try
                End If
            End If
            ' The delivery address gets the same GST-number rule, checked separately against its
            ' own type combo.
            If LTrim(RTrim(txtdGSTNo.Text)) = "" Then
                If CmbdGSTType.SelectedValue = "R" Or CmbdGSTType.SelectedValue = "C" Or CmbdGSTType.SelectedIndex = -1 Then
                    MsgBox("ENTER GST NO. ", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = Address
                    txtdGSTNo.Focus()
                    Exit Try
                End If
            End If
            ' This is the reverse rule: once a business GST number is entered, the type must be
            ' set and must not be "N".
            If txtbGSTNo.Text <> "" Then
                If CmbbGSTType.SelectedValue = "N" Or CmbbGSTType.Text = "" Then
                    MsgBox("Enter GST Type of Customer..", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = Address
                    CmbbGSTType.Focus()
                    Exit Try
                End If
            End If
            ' The delivery GST number and its type follow the same reverse rule.
            If txtdGSTNo.Text <> "" Then
                If CmbdGSTType.SelectedValue = "N" Or CmbdGSTType.Text = "" Then
                    MsgBox("Enter GST Type Of Customer..", MsgBoxStyle.Information, "Message")
                    tabCustomerDet.SelectedTab = Address
                    CmbdGSTType.Focus()
                    Exit Try
                End If
            End If
            ' Both PIN codes are only checked for presence. Their length and format are not
            ' examined.
            If txtbpin.Text = "" Then
                MsgBox("Enter Pin Code.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                txtbpin.Focus()
                Exit Try
            End If
            If txtdpin.Text = "" Then
                MsgBox("Enter Pin Code.", MsgBoxStyle.Information, "Message")
                tabCustomerDet.SelectedTab = Address
                txtdpin.Focus()
                Exit Try
            End If
            ' This line is reached only when no check above has called Exit Try.
            ValidateForm = True
        Catch excp As Exception
            ' The caller receives the original message, a line break, the form's type name and the
            ' name of the method that threw, joined into one string.
            Dim StrException() As String = {excp.Message, ControlChars.NewLine, TypeName(Me), ":", excp.TargetSite.Name}
            Throw New System.ApplicationException(String.Concat(StrException))
        End Try
    End Function

#End Region

End Class

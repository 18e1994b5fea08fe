Imports System.Data.SqlClient
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click

        ' blnSelect is always True here, so whether CmdSave is enabled depends only on
        ' mblnCanSave.
        Dim blnSelect As Boolean = True
        ' Leaves without any change when the user has no edit right or the button is already
        ' disabled; the button is disabled further down once editing starts, so a second click
        ' does nothing.
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then
            Exit Sub
        End If
        Try
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting

            ' _StrMode is read later by txtfgrSmanPool_KeyDown, icmbTeam_SelectedIndexChanged and
            ' fillMKTHCombo. It is set before fillMKTHCombo runs so that method takes its UPDATE
            ' branch and removes the old territory column.
            _StrMode = "UPDATE"

            'This code done to return the cmd without ading and 
            'clicking on edit button without selecting in cutomerlist grid.

            If txtacc_id.Text <> "" Then

                ' The customer code stays read-only while editing. SetReadOnly(False) below clears
                ' this flag again, because that call runs after this line.
                TxtCustCode.ReadOnly = True
                txtInformation.Text = "Editing"
                CmdSave.Enabled = blnSelect And mblnCanSave = True
                CmdEdit.Enabled = False
                blnIsInEnterCell = True
                blnIsInEnterCell1 = True
                ' SetControlsFalse(True) enables the groups. Focus is set only after this, because
                ' a control inside a disabled group can't take focus.
                SetControlsFalse(True)
                GrpDetails.Enabled = True
                txtacc_name.Focus()

                ' ''if ViewHierarchyTab is True then populate the Grid and fill the combobox
                '-----called to enable the fields------
                icmbcust_mkth_anal_id_Validated(eventSender, eventArgs)
                ' SetReadOnly(False) unlocks every field that SetReadOnly(True) locks. It runs
                ' after the salesman combo has been refilled from the selected marketing attribute
                ' by the Validated handler called just before.
                SetReadOnly(False)
                '-----added for combo items--------
                If UCase(gstrViewHierarchyTabinCustomerMaster) = "TRUE" Then
                    ' Builds the territory combo column for editing only when the hierarchy-tab
                    ' setting reads "TRUE" in any letter case.
                    fillMKTHCombo(mdtCustHierarchy, True)
                End If
                If UCase(gstrViewMTMarginTabinCustomerMaster) = "TRUE" Then
                    ' The margin grid is filled for editing only when the MT margin setting reads
                    ' "TRUE" in any letter case.
                    FillMTMarginGrid(True)
                End If

            Else
                MsgBox("Please Select A Customer To Edit.", MsgBoxStyle.Information, "Message")
            End If


            ' This runs in both branches, so Find is disabled even when no customer was selected.
            CmdFind.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' BlnValue True enables and False disables the main groups and the listed combos and limit
    ''' boxes together, so they always share one state. Errors are not shown here. They are rethrown
    ''' for the caller's handler to display.
    ''' </summary>
    Private Sub SetControlsFalse(ByVal BlnValue As Boolean)
        Try
            GrpMain.Enabled = BlnValue
            ''group enabled
            icmbloc_id.Enabled = BlnValue
            icmbTeam.Enabled = BlnValue
            GrpGen1.Enabled = BlnValue
            txtcust_max_inv_limit.Enabled = BlnValue
            txtcust_min_desp_limit.Enabled = BlnValue
            icmbcust_mkth_anal_id.Enabled = BlnValue
            fraFieldOfficerDetails.Enabled = BlnValue
        Catch ex As Exception
            ' Adds the form's type name and the name of the method that threw to the message. For
            ' example, the result is "<message>" on one line and "FrmCustomer:<method>" on the
            ' next.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtce_no_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtce_no.KeyDown
        ' Pressing Enter moves focus to the CE division box, so data entry can continue by
        ' keyboard.
        If eventArgs.KeyCode = Keys.Enter Then txtce_division.Focus()
    End Sub

    Private Sub TxtCustCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCustCode.TextChanged
        TextToUpperCase(TxtCustCode)
    End Sub

    Private Sub txtfgrSmanPool_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfgrSmanPool.TextChanged
        ' Each change to the overlaid ratio box is written straight into column 3 of the current
        ' pool row. The grid therefore always holds the ratio, with no separate commit step.
        fgrSmanPool.set_TextMatrix(fgrSmanPool.Row, 3, txtfgrSmanPool.Text)
    End Sub
    'For fill salesman pool attribute master.
    Private Sub icmbcust_mkth_anal_id_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles icmbcust_mkth_anal_id.Validated
        Dim strFillSalesman() As String
        Dim dsFillSalesman As DataSet
        Dim objFillSalesman As BusServices.bsCustomer
        Dim objComboFillSalesman As Utilities.Utilities
        Try
            ' With no marketing attribute selected, for example right after
            ' icmbTeam_SelectedIndexChanged clears that combo, the salesman list is left
            ' unchanged.
            If icmbcust_mkth_anal_id.SelectedItem IsNot Nothing Then
                objFillSalesman = New BusServices.bsCustomer
                dsFillSalesman = New DataSet
                ' Salesmen are fetched for the current LOB code and last marketing attribute,
                ' keyed by col2 of the selected attribute.
                dsFillSalesman = objFillSalesman.FillSalesman(gStrLOBCode, gstrLastMarketingAttribute, icmbcust_mkth_anal_id.SelectedItem.col2)
                objComboFillSalesman = New Utilities.Utilities
                ' The list is cleared first, so salesmen from an earlier attribute do not stay in
                ' it.
                icmbfgrSmanPool.Items.Clear()
                ' The first two entries map MKTH_ANAL_NAME as the display text and MKTH_ANAL_ID as
                ' the value for Fill_IBISCombo.
                strFillSalesman = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_ID", "", ""}
                objComboFillSalesman.Fill_IBISCombo(icmbfgrSmanPool, dsFillSalesman, strFillSalesman)
                objComboFillSalesman = Nothing
                dsFillSalesman = Nothing
                objFillSalesman = Nothing
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' This is outside the Try, so the cursor is reset even after an error.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub txtfgrSmanPool_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfgrSmanPool.Validated

    End Sub

    Private Sub flxBankDetails_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flxBankDetails.ClickEvent
        ' Only clicks in column 1 of the bank grid reach the EnterCell handler.
        If flxBankDetails.Col = 1 Then
            flxBankDetails_EnterCell(eventSender, eventArgs)
        End If
    End Sub
    'This code is used to add a row in flxSalesmanPool and sets the salesmanname and ratio 
    'this code is working for case of add and edit
    Private Sub txtfgrSmanPool_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtfgrSmanPool.KeyDown
        Dim varControl As Object    'it is used to hold the object type according to the control which we are passing in setControl procedure -passed By Reference                        

        Try
            If eventArgs.KeyCode = Keys.Enter Then
                ' Enter has no effect outside ADD and UPDATE modes.
                If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                    'we also need to add this code for edit mode.
                    'We need to add one row in flxSalesManPool 

                    'This Code should come before adding row checks that icmbSalesMan.text should not be blank and txtfgrSmanPool.Text <> "" And Val(txtfgrSmanPool.Text) <> 0
                    If icmbfgrSmanPool.Text <> "" Then
                        ' Val returns 0 for "", "0" and non-numeric text such as "x", so all of
                        ' these are rejected. "2.5" passes.
                        If (Trim(txtfgrSmanPool.Text) = "" Or Val(Trim(txtfgrSmanPool.Text)) = 0) Then
                            'This code should be come before checking  icmbfgrSmanPool.text <>"" else msg will fire second time.
                            MsgBox("Enter Ratio", MsgBoxStyle.Information, "Message")
                            If txtfgrSmanPool.Visible = True Then txtfgrSmanPool.Focus()
                            Exit Sub
                        End If

                    End If
                    With fgrSmanPool

                        ' Both branches do the same thing. They add a row, step the current row
                        ' down by one and place the salesman combo over column 2 and the ratio box
                        ' over column 3.
                        If .Row <> .Rows - 2 Then

                            ' For example, with Rows = 3 and Row = 1, the grid becomes 4 rows and
                            ' row 2 becomes current.
                            .Rows = .Rows + 1
                            .Row = .Row + 1

                            varControl = fgrSmanPool
                            ' SetControl takes the grid ByRef through the Object variable. The
                            ' grid is then read back from varControl before the next call.
                            SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, varControl)                              ' Function Receives values
                            fgrSmanPool = varControl                                   'And Assigns Back
                            varControl = fgrSmanPool
                            SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, varControl)                             'In It's Datatype
                            fgrSmanPool = varControl

                            icmbfgrSmanPool.Visible = True
                            txtfgrSmanPool.Visible = True
                            ' Focus goes to the salesman combo first, so the user picks a salesman
                            ' and then types the ratio.
                            If icmbfgrSmanPool.Visible = True Then icmbfgrSmanPool.Focus()
                        Else
                            .Rows = .Rows + 1
                            .Row = .Row + 1
                            varControl = fgrSmanPool
                            SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, varControl)                              ' Function Receives values
                            fgrSmanPool = varControl                                   'And Assigns Back
                            varControl = fgrSmanPool
                            SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, varControl)                             'In It's Datatype
                            fgrSmanPool = varControl

                            icmbfgrSmanPool.Visible = True
                            txtfgrSmanPool.Visible = True
                            If icmbfgrSmanPool.Visible = True Then icmbfgrSmanPool.Focus()
                        End If
                    End With
                    blnIsInEnterCell1 = True
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True when the salesman chosen in icmbfgrSmanPool already appears in column 1 of
    ''' another pool row. The current row is skipped, so choosing the same salesman again on the row
    ''' being edited is not a duplicate. For example, if row 2 is current, the chosen col2 is "S5"
    ''' and row 3 column 1 is "S5", the result is True.
    ''' </summary>
    Private Function IsSalesmanSelected() As Boolean
        Dim intIndex As Int32
        Dim blnSelect As Boolean
        Try
            blnSelect = False
            ' The loop starts at 1 to pass over header row 0. With Rows = 1 the loop does not run
            ' and the result is False.
            For intIndex = 1 To fgrSmanPool.Rows - 1          'in code we give with FixedRows + 1
                ' When no salesman is selected, no row can match and the result stays False.
                If icmbfgrSmanPool.SelectedItem IsNot Nothing Then
                    If fgrSmanPool.Row <> intIndex Then
                        If fgrSmanPool.get_TextMatrix(intIndex, 1) = icmbfgrSmanPool.SelectedItem.col2 Then

                            blnSelect = True
                            Exit For
                        End If

                    End If
                End If
            Next
        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
        Return blnSelect
    End Function

    Private Sub txtfgrSmanPool_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtfgrSmanPool.KeyPress
        AllowNumbersOnly(eventArgs)
    End Sub

    '***********************************************************************************************************************************
    ' Name Of Function  : PrepareSQL
    ' Return Value : String
    '**********************************************************************************************************************************
    Function PrepareSQL() As String
        Dim strsql As String
        Try
            strsql = ""
            If Trim(TxtCustCode.Text) <> "" Then
                ' The trailing % makes this a prefix match. Single quotes are doubled so the value
                ' stays inside the SQL literal.
                strsql = strsql & " ACC_CODE LIKE '" & Replace(Trim(TxtCustCode.Text), "'", "''") & "%' AND  "

            End If
            If Trim(txtacc_name.Text) <> "" Then
                ' The name is trimmed only for the emptiness test, so its leading spaces become
                ' part of the pattern.
                strsql = strsql & "  ACC_NAME Like '" & Replace(txtacc_name.Text, "'", "''") & "%' AND "
            End If
            If icmb3cust_type_id.SelectedItem IsNot Nothing Then
                ' The type id from col2 is inserted without quotes, and this clause ends in spaces
                ' rather than AND.
                strsql = strsql & "  CUST_TYPE_ID= " & icmb3cust_type_id.SelectedItem.col2 & "       "
            End If
            PrepareSQL = strsql
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Private Sub flxCustomerList_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flxCustomerList.Enter

    End Sub

    Private Sub flxCustomerList_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxCustomerList.KeyPressEvent
        ' Searching starts only when the grid has rows beyond its header row.
        If flxCustomerList.Rows > 1 Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            FlexFind(flxCustomerList, lblSearchCriteria, eventArgs.keyAscii)
            ' Once FlexFind leaves the criteria text empty, only lblSearch is hidden.
            ' lblSearchCriteria stays visible.
            If Len(lblSearchCriteria.Text) = 0 Then
                lblSearch.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' A team change makes the marketing attribute, credit figures, salesman list and pool rows
    ''' invalid, so all of them are reset. The pool grid drops back to its header row.
    ''' </summary>
    Private Sub icmbTeam_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles icmbTeam.SelectedIndexChanged
        Try
            icmbcust_mkth_anal_id.SelectedIndex = -1
            txtcust_credit_limit.Text = ""
            txtcust_credit_days.Text = ""
            txtcust_credit_limit.Text = ""
            icmbcust_mkth_anal_id.Items.Clear()
            icmbfgrSmanPool.Items.Clear()
            fgrSmanPool.Rows = 1
            If _StrMode = "UPDATE" Then
                icmbfgrSmanPool.Visible = False
                txtfgrSmanPool.Visible = False
            End If
            ' These run in every mode, so both overlay editors end up hidden whatever _StrMode
            ' holds.
            icmbfgrSmanPool.Visible = False
            txtfgrSmanPool.Visible = False
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub sstabMain_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sstabMain.SelectedIndexChanged

    End Sub

    Private Sub txtbperson_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbperson.TextChanged
        ' Each billing-field handler below copies its value to the matching delivery field on
        ' every change. A delivery value typed by hand is kept only until the billing field
        ' changes again.
        txtdperson.Text = txtbperson.Text
    End Sub

    Private Sub txtbadd1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbadd1.TextChanged
        txtdadd1.Text = txtbadd1.Text
    End Sub

    Private Sub txtbadd2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbadd2.TextChanged
        txtdadd2.Text = txtbadd2.Text
    End Sub

    Private Sub txtbcity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbcity.TextChanged
        txtdcity.Text = txtbcity.Text
    End Sub

    Private Sub txtbpin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbpin.TextChanged
        txtdpin.Text = txtbpin.Text
    End Sub

    Private Sub icmbbstate_id_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles icmbbstate_id.SelectedIndexChanged
        If icmbbstate_id.SelectedItem IsNot Nothing Then
            ' The state is copied as the display text (col1) into the delivery combo's Text, not
            ' as an index.
            icmbdstate_id.Text = icmbbstate_id.SelectedItem.col1
        End If
    End Sub

    Private Sub txtbtel_no_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbtel_no.TextChanged
        txtdtel_no.Text = txtbtel_no.Text
    End Sub

    Private Sub txtbfax_no_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbfax_no.TextChanged
        txtdfax_no.Text = txtbfax_no.Text
    End Sub

    Private Sub txtbemail_id_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbemail_id.TextChanged
        txtdemail_id.Text = txtbemail_id.Text
    End Sub

    Private Sub txtburl_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtburl.TextChanged
        txtdurl.Text = txtburl.Text
    End Sub

    Private Sub txtTradeDisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTradeDisc.KeyPress

        ' The same Numeric_n_Decimals filter, with the same arguments, checks each keystroke in
        ' the trade, cash and special discount boxes.
        Numeric_n_Decimals(eventArgs, Asc(eventArgs.KeyChar), "", txtTradeDisc.Text, 1000, 2, False)

    End Sub

    Private Sub txtCashDisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCashDisc.KeyPress
        Numeric_n_Decimals(eventArgs, Asc(eventArgs.KeyChar), "", txtCashDisc.Text, 1000, 2, False)
    End Sub

    Private Sub txtSplDiscPer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSplDiscPer.KeyPress
        Numeric_n_Decimals(eventArgs, Asc(eventArgs.KeyChar), "", txtSplDiscPer.Text, 1000, 2, False)
    End Sub

    '----------------------------------------------
    'Allow user to Edit Customer Master at HO
    'Done  as user Develpers can not handle GST classification at their level and Customer data entry will be done by them.
    Private Function SetReadOnly(ByVal bEdit As Boolean)
        ' bEdit True locks the customer fields: text boxes become ReadOnly, while combos and the
        ' two margin boxes become disabled. False unlocks them again. CmdEdit_Click calls this
        ' with False.
        Try
            If bEdit = True Then
                icmbloc_id.Enabled = False
                TxtCustCode.ReadOnly = True
                txtacc_name.ReadOnly = True
                icmb3cust_type_id.Enabled = False
                icmbCustSubType.Enabled = False
                icmbTeam.Enabled = False
                icmbcust_mkth_anal_id.Enabled = False
                txtBankName.ReadOnly = True
                txtBranchName.ReadOnly = True
                txtAccountNo.ReadOnly = True
                txtDepositPeriod.ReadOnly = True
                txtCashDisc.ReadOnly = True
                txtClearancePeriod.ReadOnly = True
                txtTradeDisc.ReadOnly = True
                txtcust_min_desp_limit.ReadOnly = True
                txtcust_max_inv_limit.ReadOnly = True
                icmbCust_STax.Enabled = False
                icmb3TransporterID.Enabled = False
                txtSplDiscPer.ReadOnly = True
                cmbMandatory.Enabled = False
                txtcust_credit_days.ReadOnly = True
                TxtInterest.ReadOnly = True
                txtOctroi.ReadOnly = True
                txtcust_credit_limit.ReadOnly = True

                ' The margin boxes are disabled rather than made read-only, so they appear greyed
                ' out.
                txtStckMargin.Enabled = False
                txtMTMargin.Enabled = False

            Else
                icmbloc_id.Enabled = True
                TxtCustCode.ReadOnly = False
                txtacc_name.ReadOnly = False
                icmb3cust_type_id.Enabled = True
                icmbCustSubType.Enabled = True
                icmbTeam.Enabled = True
                icmbcust_mkth_anal_id.Enabled = True
                txtBankName.ReadOnly = False
                txtBranchName.ReadOnly = False
                txtAccountNo.ReadOnly = False
                txtcust_credit_limit.ReadOnly = False
                txtDepositPeriod.ReadOnly = False
                txtCashDisc.ReadOnly = False
                txtClearancePeriod.ReadOnly = False
                txtTradeDisc.ReadOnly = False
                txtcust_min_desp_limit.ReadOnly = False
                txtcust_max_inv_limit.ReadOnly = False
                icmbCust_STax.Enabled = True
                icmb3TransporterID.Enabled = True
                txtSplDiscPer.ReadOnly = False
                cmbMandatory.Enabled = True
                txtcust_credit_days.ReadOnly = False
                TxtInterest.ReadOnly = False
                txtOctroi.ReadOnly = False
                txtcust_credit_limit.ReadOnly = False

                txtStckMargin.Enabled = True
                txtMTMargin.Enabled = True

            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    '----------------------------------------------
    'To bind Cities if gblnFillCityFromCMSMaster is TRUE
    Private Sub icmbbstate_id_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles icmbbstate_id.Validated
        Dim dsCity As New DataSet
        Dim objBusCustomer As New BusServices.bsCustomer
        ' Cities are reloaded only when gblnFillCityFromCMSMaster is set. Otherwise the city
        ' combos keep whatever they held.
        If gblnFillCityFromCMSMaster = True Then
            cmbbCity.Text = ""
            cmbdCity.Text = ""
            ' The state comes from the delivery combo, which icmbbstate_id_SelectedIndexChanged
            ' has just copied from the billing state, so the cities follow the billing choice.
            dsCity = objBusCustomer.GetCityFromCMSMaster(gStrCompCode, gStrLocCode, gStrLOBCode, icmbdstate_id.SelectedItem.col1)
            ' Only the billing city combo is bound to the CityName table. The delivery city combo
            ' is just cleared.
            cmbbCity.DataSource = dsCity.Tables("CityName")
            cmbbCity.ValueMember = "MarketingHierarchyID"
            cmbbCity.DisplayMember = "MarketingHierarchyName"
            ' SelectedIndex -1 leaves no city chosen after binding, so the user must pick one.
            cmbbCity.SelectedIndex = -1
        End If
    End Sub

    Private Sub RdbTaxOnMaster_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RdbTaxOnMaster.CheckedChanged
        ' Choosing tax on master clears and locks both the MRP and free-goods tax boxes. Leaving
        ' that option only unlocks them; their earlier ticks are not restored.
        If RdbTaxOnMaster.Checked = True Then
            ChkTaxOnMRP.Enabled = False
            chkTaxonFree.Enabled = False
            ChkTaxOnMRP.Checked = False
            chkTaxonFree.Checked = False
        Else
            ChkTaxOnMRP.Enabled = True
            chkTaxonFree.Enabled = True
        End If
    End Sub
    'Function created and used to set the structure for Partner's datagrid(Grid is not used).
    Private Sub GetDetails()
        'Create the dataTable object
        Dim dtDetail As New DataTable
        Dim DelTableColoumns As DataColumnCollection

        'Add the coloumn to the grid columns 
        DelTableColoumns = dtDetail.Columns
        DelTableColoumns.Add("Partner_Name", Type.GetType("System.String"))
        DelTableColoumns.Add("Partner_TypeId", Type.GetType("System.String"))
        DelTableColoumns.Add("Partner_Type", Type.GetType("System.String"))
        DelTableColoumns.Add("Add1", Type.GetType("System.String"))
        DelTableColoumns.Add("Add2", Type.GetType("System.String"))
        DelTableColoumns.Add("Tel_No1", Type.GetType("System.String"))
        DelTableColoumns.Add("Tel_No2", Type.GetType("System.String"))
        DelTableColoumns.Add("Email_Id", Type.GetType("System.String"))
        DelTableColoumns.Add("Partner_ID", Type.GetType("System.String"))


        DelTableColoumns = Nothing
        dtDetail.TableName = "Details"
        ' The table is added under the name "Details", so calling this twice on the same
        ' dstdetails makes the DataSet throw on the duplicate table name.
        dstdetails.Tables.Add(dtDetail)
    End Sub

    ''' <summary>
    ''' Adds an all-string "MTMargin" table to dstMTdetails. SetMTGrid relies on these column names.
    ''' </summary>
    Private Sub GetMTDetails()
        'Create the dataTable object
        Dim dtMTDetail As New DataTable
        Dim MTtableColoumns As DataColumnCollection

        'Add the coloumn to the grid columns 
        MTtableColoumns = dtMTDetail.Columns
        MTtableColoumns.Add("COM_ID", Type.GetType("System.String"))
        MTtableColoumns.Add("LOC_ID", Type.GetType("System.String"))
        MTtableColoumns.Add("PROD_ID", Type.GetType("System.String"))
        MTtableColoumns.Add("PROD_CODE", Type.GetType("System.String"))
        MTtableColoumns.Add("PROD_NAME", Type.GetType("System.String"))
        MTtableColoumns.Add("MT_MARGIN", Type.GetType("System.String"))
        MTtableColoumns.Add("STCK_MARGIN", Type.GetType("System.String"))

        MTtableColoumns = Nothing
        dtMTDetail.TableName = "MTMargin"
        ' As with "Details", this table name must be unique within dstMTdetails.
        dstMTdetails.Tables.Add(dtMTDetail)
    End Sub

    ''' <summary>
    ''' Every column named here must exist in the grid's data source, otherwise Columns(name)
    ''' returns Nothing and the setting fails. Only the two margin columns are left editable, and
    ''' COM_ID stays visible.
    ''' </summary>
    Private Sub SetMTGrid()
        With dgrdMTMargin
            .RowHeadersWidth = 20
            'set headertext 
            .Columns("LOC_ID").Visible = False
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").Width = 200
            .Columns("PROD_CODE").HeaderText = "Produt Code"
            .Columns("PROD_NAME").Width = 200
            .Columns("PROD_CODE").ReadOnly = True
            .Columns("PROD_NAME").ReadOnly = True

            .Columns("PROD_NAME").HeaderText = "Produt Name"
            .Columns("MT_MARGIN").HeaderText = "MT Margin %"
            .Columns("MT_MARGIN").Width = 100
            .Columns("MT_MARGIN").ReadOnly = False
            .Columns("STCK_MARGIN").HeaderText = "Stockist Margin %"
            .Columns("STCK_MARGIN").Width = 100
            .Columns("STCK_MARGIN").ReadOnly = False
        End With
    End Sub

    ''' <summary>
    ''' Adds a "CustHierarchy" table of three string columns to gridDS. Each column defaults to "",
    ''' so new rows start with empty strings instead of DBNull.
    ''' </summary>
    Private Function GetHierarchy(ByVal gridDS As DataSet) As DataSet
        Dim dtCustHierarchy As DataTable = gridDS.Tables.Add("CustHierarchy")
        dtCustHierarchy.Columns.Add("PROD_ANAL_ID", Type.GetType("System.String"))
        dtCustHierarchy.Columns("PROD_ANAL_ID").DefaultValue = ""
        dtCustHierarchy.Columns.Add("PROD_ANAL_NAME", Type.GetType("System.String"))
        dtCustHierarchy.Columns("PROD_ANAL_NAME").DefaultValue = ""
        dtCustHierarchy.Columns.Add("MKTH_ANAL_NAME", Type.GetType("System.String"))
        dtCustHierarchy.Columns("MKTH_ANAL_NAME").DefaultValue = ""

    End Function
    'For Customer Marketing Hierarchy
    Private Sub fillMKTHCombo(ByVal dtCust As DataTable, ByVal blnAddEditMode As Boolean)
        Dim dsMKTH As DataSet
        Dim objCust As BusServices.bsCustomer
        Dim cmbCustCombo As DataGridViewComboBoxColumn
        Dim txtCustTextBox As DataGridViewTextBoxColumn
        Try
            objCust = New BusServices.bsCustomer
            dsMKTH = New DataSet
            ' The fetch runs on every call, but the result is bound to the grid only in the
            ' empty-grid case below.
            dstCustHierarchy = objCust.GetCustHierarchy(gStrCompCode, gStrLocCode, gstrLastRegionAttribute, gstrProdAttribute)
            dgrvCustHierarchy.ReadOnly = False
            If dgrvCustHierarchy.Rows.Count = 0 Then
                dgrvCustHierarchy.DataSource = Nothing
                dgrvCustHierarchy.Columns.Clear()
                dgrvCustHierarchy.DataSource = dstCustHierarchy.Tables("ProdAnalysis")
                dgrvCustHierarchy.AllowUserToAddRows = False
                SetCustGrid()
            End If

            If blnAddEditMode = True Then
                mdtCustHierarchy = Nothing
                mdtCustHierarchy = New DataTable

                ' The CustHierarchy table is copied, so sorting its DefaultView below doesn't
                ' change dstCustHierarchy.
                mdtCustHierarchy = dstCustHierarchy.Tables("CustHierarchy").Copy()


                If _StrMode = "UPDATE" Then
                    If dgrvCustHierarchy.Columns.Contains("Territory Name") Then dgrvCustHierarchy.Columns.Remove("Territory Name")
                End If

                cmbCustCombo = New DataGridViewComboBoxColumn
                mdtCustHierarchy.DefaultView.Sort = "MKTH_ANAL_NAME"
                'FOr population combo
                cmbCustCombo.DataSource = mdtCustHierarchy.DefaultView.ToTable().Copy()
                cmbCustCombo.DisplayMember = "MKTH_ANAL_NAME"
                cmbCustCombo.ValueMember = "MKTH_ANAL_ID"

                'For setting the value in combo in edit
                cmbCustCombo.DataPropertyName = "MKTH_ANAL_ID"

                cmbCustCombo.HeaderText = "Territory Name"
                cmbCustCombo.Name = "MKTH_ANAL_NAME"
                cmbCustCombo.Width = 250
                cmbCustCombo.Visible = True

                ' With DisplayStyle Nothing, the cell looks like plain text and shows its dropdown
                ' only while being edited.
                cmbCustCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

                dgrvCustHierarchy.Columns.Add(cmbCustCombo)
                cmbCustCombo = Nothing
            Else
                'Create the text box
                txtCustTextBox = New DataGridViewTextBoxColumn
                ' In view mode the cell shows MKTH_ANAL_NAME straight from the bound row,
                ' read-only, with no dropdown.
                txtCustTextBox.Name = "MKTH_ANAL_NAME"
                txtCustTextBox.DataPropertyName = "MKTH_ANAL_NAME"
                txtCustTextBox.Visible = True
                txtCustTextBox.ReadOnly = True
                txtCustTextBox.Width = 125
                dgrvCustHierarchy.Columns.Add(txtCustTextBox)
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs right after ProdAnalysis is bound. It hides the two id columns so only attribute and
    ''' territory names show.
    ''' </summary>
    Private Sub SetCustGrid()
        With dgrvCustHierarchy

            .RowHeadersWidth = 20
            'set headers
            .Columns("PROD_ANAL_NAME").HeaderText = "Attribute Name"
            .Columns("PROD_ANAL_NAME").Width = 200
            .Columns("PROD_ANAL_ID").Visible = False
            .Columns("MKTH_ANAL_ID").Visible = False

        End With
    End Sub

End Class

Imports BusServices.bsCustomer
Imports DB
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Office.Interop

Imports IBCRounder = IBIS.IBCRounder.IBCRounder

Partial Public Class FrmCustomer
	Inherits System.Windows.Forms.Form
#Region "SubRoutine to Fill flxCustomerList"
	''' <summary>
	''' Lists the selected location's customers in a grid, and loads a chosen team's credit terms,
	''' marketing attribute and salesman pool for the current customer. It also keeps floating text
	''' boxes and combos placed over FlexGrid cells, so that what is typed in them is written back
	''' into the grid. FillflxCustomerList needs a location with a non-empty col1, and after a
	''' successful load it shows the team combo and view button. cmdTeamDataView_Click then loads
	''' the team data and, when the field officer frame is visible, calls chksman_Click to place the
	''' salesman editors. _StrMode ("ADD", "UPDATE" or other) decides what is loaded and shown, and
	''' the shared flags blnIsInEnterCell and blnIsInEnterCell1 decide whether fgrSmanPool_EnterCell
	''' moves the editors.
	''' </summary>
	Private Sub FillflxCustomerList()
		Try
			' Both a null selection and a blank col1 show the same message, reset the cursor and
			' return before the grid is touched.
			If icmbloc_id.SelectedItem IsNot Nothing Then
				If icmbloc_id.SelectedItem.col1 = "" Then
					MsgBox("Select Location", MsgBoxStyle.Information, "Message")
					If icmbloc_id.Visible And icmbloc_id.Enabled Then icmbloc_id.Focus()
					Me.Cursor = System.Windows.Forms.Cursors.Default
					Exit Sub
				End If
			Else
				MsgBox("Select Location", MsgBoxStyle.Information, "Message")
				If icmbloc_id.Visible And icmbloc_id.Enabled Then icmbloc_id.Focus()
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If
			Dim DsCust_details As New DataSet
			Dim objCustomer As New BusServices.bsCustomer
			Dim StrSql As String = ""
			' PrepareSQL builds the filter text, which goes to OpenCustomerDetails with the global
			' company, location and line-of-business codes and the selected location's col2.
			StrSql = PrepareSQL()
			Dim dsTypList As New DataSet
			DsCust_details = objCustomer.OpenCustomerDetails(gStrCompCode, gStrLocCode, gStrLOBCode, icmbloc_id.SelectedItem.col2, StrSql, DsCust_details)
			' The grid is cut back to its header row so each load replaces the previous list, and
			' then rows are added one per customer.
			flxCustomerList.Rows = 1
			If DsCust_details.Tables("CustMaster").Rows.Count > 0 Then
				Dim irow As Integer = 0
				For irow = 0 To DsCust_details.Tables("CustMaster").Rows.Count - 1
					flxCustomerList.Rows = flxCustomerList.Rows + 1
					flxCustomerList.Row = flxCustomerList.Rows - 1
					' Column layout is 1 code, 2 name, 3 customer type, 4 tax base text, 5 account
					' id.
					flxCustomerList.TextMatrix(flxCustomerList.Row, 5) = DsCust_details.Tables("CustMaster").Rows(irow).Item("Acc_id")
					flxCustomerList.TextMatrix(flxCustomerList.Row, 1) = DsCust_details.Tables("CustMaster").Rows(irow).Item("Acc_Code")
					flxCustomerList.TextMatrix(flxCustomerList.Row, 2) = DsCust_details.Tables("CustMaster").Rows(irow).Item("Acc_Name")
					' Only the tax base codes L, W and O are mapped to text, and for any other
					' value column 4 is not written.
					Select Case DsCust_details.Tables("CustMaster").Rows(irow).Item("tax_base")
						Case "L"
							flxCustomerList.TextMatrix(flxCustomerList.Row, 4) = "Local"
						Case "W"
							flxCustomerList.TextMatrix(flxCustomerList.Row, 4) = "With-In State"
						Case "O"
							flxCustomerList.TextMatrix(flxCustomerList.Row, 4) = "Outside"
					End Select
					flxCustomerList.TextMatrix(flxCustomerList.Row, 3) = DsCust_details.Tables(0).Rows(irow).Item("Cust_Type")
				Next irow
				' After a non-empty load the list tab and the general detail tab are shown, and
				' edit and start date are disabled. The team controls become visible, which is the
				' way into cmdTeamDataView_Click.
				tabCustomerDet.SelectedTab = General
				CmdEdit.Enabled = False
				sstabMain.SelectedTab = sstabList
				DtpStartDate.Enabled = False
				icmbTeam.Visible = True
				lblteam.Visible = True
				cmdTeamDataView.Visible = True
			Else
				' With no rows the grid keeps only its header row.
				MsgBox("No Data Available For " & icmbloc_id.Text & ".", MsgBoxStyle.Information, "Message")
			End If

		Catch exp As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Default
			' The cursor is reset, then the error is rethrown with the form's type name and the
			' failing method's name added, so the caller sees where it came from.
			Throw New ApplicationException(exp.Message + ControlChars.NewLine + TypeName(Me) + ":" + exp.TargetSite.Name)
		End Try
	End Sub
#End Region
	'UPGRADE_WARNING: Event txtAccountNo.KeyDown may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
	Private Sub txtAccountNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAccountNo.KeyDown
		Try
			' Enter in the last bank editor moves to the next row. On the last row the grid grows
			' first, so there is always a row to edit: with Rows=3 and Row=2 it becomes Rows=4 and
			' Row=3.
			If e.KeyCode = System.Windows.Forms.Keys.Enter Then
				' The flag is held False while the row changes and the editors move, and set True
				' again afterwards.
				blnIsInEnterCell = False
				If flxBankDetails.Rows - 1 = flxBankDetails.Row Then
					flxBankDetails.Rows = flxBankDetails.Rows + 1
					flxBankDetails.Row = flxBankDetails.Rows - 1
				Else
					flxBankDetails.Row = flxBankDetails.Row + 1
				End If
				' The editors are placed over columns 1, 4 and 5 of the new row, the same columns
				' their TextChanged handlers write to.
				SetControl(txtBankName, flxBankDetails.Row, 1, flxBankDetails)
				SetControl(txtBranchName, flxBankDetails.Row, 4, flxBankDetails)
				SetControl(txtAccountNo, flxBankDetails.Row, 5, flxBankDetails)
				SetControlVisible(True)
				blnIsInEnterCell = True
			End If
		Catch exp As Exception
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
	'UPGRADE_WARNING: Event txtBankName.KeyDown may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
	Private Sub txtBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBankName.KeyDown
		' Enter passes focus from bank to branch to account, and Enter in the account box moves on
		' to the next row.
		If e.KeyCode = System.Windows.Forms.Keys.Enter Then
			txtBranchName.Focus()
		End If
	End Sub
	'UPGRADE_WARNING: Event txtBranchName.KeyDown may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
	Private Sub txtBranchName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBranchName.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Enter Then
			txtAccountNo.Focus()
		End If
	End Sub
	'UPGRADE_WARNING: Event cmdTeamDataView.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
	Private Sub cmdTeamDataView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamDataView.Click
		Try
			If icmbTeam.SelectedItem IsNot Nothing Then
				If icmbTeam.SelectedItem.COL1 = "" Then
					MsgBox("Select a Team", MsgBoxStyle.Information, "Message")
					If icmbTeam.Visible Then icmbTeam.Focus()
					Exit Sub
				End If
			Else
				MsgBox("Select a Team", MsgBoxStyle.Information, "Message")
				If icmbTeam.Visible Then icmbTeam.Focus()
				Exit Sub
			End If
			Dim iCount As Integer
			' Column map for Fill_IBISCombo: the display name and then the id; the last two
			' entries are blank.
			Dim strMktAnalName() As String = {"MKTH_ANAL_NAME", "MKTH_ANAL_ID", "", ""}
			Dim objCustAttr As New BusServices.bsCustomer
			Dim drCustMktHAnal As DataSet
			Dim drMktHAnal As DataSet
			Dim myUtils As New Utilities.Utilities
			' Credit terms load only for an existing customer. They apply only when exactly one
			' row comes back; otherwise the fields keep their previous values.
			If _StrMode <> "ADD" Then
				Dim dsCustCredit As New DataSet
				dsCustCredit = objCustAttr.TeamInformation(txtacc_id.Text, gStrCompCode, Trim(icmbTeam.SelectedItem.col2), Trim(icmbloc_id.SelectedItem.COL2))
				If dsCustCredit.Tables(0).Rows.Count = 1 Then
					' A DBNull becomes an empty string, and ISACTIVE "N" clears the check box
					' while any other value sets it.
					txtcust_credit_days.Text = IIf(IsDBNull(dsCustCredit.Tables(0).Rows(0).Item("CUST_CREDIT_DAYS")) = False, dsCustCredit.Tables(0).Rows(0).Item("CUST_CREDIT_DAYS"), "")
					txtcust_credit_limit.Text = IIf(IsDBNull(dsCustCredit.Tables(0).Rows(0).Item("CUST_CREDIT_LIMIT")) = False, dsCustCredit.Tables(0).Rows(0).Item("CUST_CREDIT_LIMIT"), "")
					ChkIsActive.Checked = IIf(dsCustCredit.Tables(0).Rows(0).Item("ISACTIVE") = "N", False, True)
				End If
			End If
			drMktHAnal = New DataSet
			myUtils = New Utilities.Utilities

			' The team's region attributes fill the marketing combo; when there are none, the
			' combo is emptied.
			drMktHAnal = objCustAttr.OpenRegionAtrbForEdit(gStrCompCode, Trim(icmbTeam.SelectedItem.col2))
			If drMktHAnal.Tables(0).Rows.Count > 0 Then
				With myUtils
					.Fill_IBISCombo(icmbcust_mkth_anal_id, drMktHAnal, strMktAnalName)

				End With
				' A blank id or "New" means the customer has no saved record, so no attribute is
				' preselected.
				If Trim(txtacc_id.Text) <> "" And Trim(txtacc_id.Text) <> "New" Then
					If Trim(icmbTeam.SelectedItem.COL1) <> "" Then
						If Trim(icmbloc_id.SelectedItem.COL2) <> "" Then
							drCustMktHAnal = New DataSet
							drCustMktHAnal = objCustAttr.OpenCustLimit(Trim(icmbloc_id.SelectedItem.COL2), Trim(icmbTeam.SelectedItem.col2), gStrCompCode, Trim(txtacc_id.Text))
							' The customer's row gives CUST_MKTH_ANAL_ID, and filtering the
							' attribute list on that id gives its name. FindString then selects
							' the first item that starts with that name. For example, id 'X' →
							' filter on MKTH_ANAL_ID='X' → that row's name → its index, or -1 if
							' no item matches.
							drCustMktHAnal.Tables(0).DefaultView.RowFilter = "ACC_ID = '" & Trim(txtacc_id.Text) & "'"
							If drCustMktHAnal.Tables(0).DefaultView.Count > 0 Then
								If IsDBNull(drCustMktHAnal.Tables(0).DefaultView(0).Item("CUST_MKTH_ANAL_ID")) = False Then
									drMktHAnal.Tables(0).DefaultView.RowFilter = " MKTH_ANAL_ID='" & drCustMktHAnal.Tables(0).DefaultView(0).Item("CUST_MKTH_ANAL_ID") & "'"
									If drMktHAnal.Tables(0).DefaultView.Count > 0 Then
										' The selection is cleared first so an earlier choice does
										' not remain if the lookup finds nothing.
										icmbcust_mkth_anal_id.SelectedIndex = -1
										icmbcust_mkth_anal_id.Text = ""
										icmbcust_mkth_anal_id.SelectedIndex = icmbcust_mkth_anal_id.FindString(drMktHAnal.Tables(0).DefaultView(0).Item("MKTH_ANAL_NAME"))
									Else
										icmbcust_mkth_anal_id.SelectedIndex = -1
										icmbcust_mkth_anal_id.Text = ""
									End If
								Else
									' When the customer has no attribute id, any selection in the
									' combo is cleared.
									If icmbcust_mkth_anal_id.SelectedItem IsNot Nothing Then
										icmbcust_mkth_anal_id.SelectedIndex = -1
										icmbcust_mkth_anal_id.Text = ""
									End If
								End If
							End If
						Else
							MsgBox("Select Location", MsgBoxStyle.Information, "Message")

						End If
					Else
						MsgBox("Select Team", MsgBoxStyle.Information, "Message")
					End If

				End If
			Else
				icmbcust_mkth_anal_id.Text = ""
				icmbcust_mkth_anal_id.SelectedIndex = -1
				icmbcust_mkth_anal_id.Items.Clear()
			End If
			If _StrMode <> "ADD" Then

				' The salesman pool loads only for a field officer outside ADD mode.
				If FieldOfficer = True Then
					Dim drmktsalsmn As New DataSet
					drmktsalsmn = objCustAttr.TeamSalesMan(Trim(icmbloc_id.SelectedItem.col2), Trim(icmbTeam.SelectedItem.col2))
					drmktsalsmn.Tables(0).DefaultView.RowFilter = "ACC_ID = '" & Trim(txtacc_id.Text) & "'"
					fgrSmanPool.Rows = 1
					If drmktsalsmn.Tables(0).DefaultView.Count > 0 Then
						' Row 0 is the header, rows 1..n hold the salesmen and one blank row is
						' left for a new entry. Three salesmen give Rows=5 with rows 1-3 filled.
						' Columns are 1 id, 2 name, 3 ratio.
						fgrSmanPool.Rows = drmktsalsmn.Tables(0).DefaultView.Count + 2
						For iCount = 0 To drmktsalsmn.Tables(0).DefaultView.Count - 1
							fgrSmanPool.TextMatrix(iCount + 1, 1) = drmktsalsmn.Tables(0).DefaultView(iCount).Item("sman_id")
							fgrSmanPool.TextMatrix(iCount + 1, 2) = drmktsalsmn.Tables(0).DefaultView(iCount).Item("SMan_Name")
							fgrSmanPool.TextMatrix(iCount + 1, 3) = drmktsalsmn.Tables(0).DefaultView(iCount).Item("Ratio")
						Next iCount
					Else
						' With no salesmen only the header and one blank row remain.
						fgrSmanPool.Rows = 2
					End If
				End If
			End If

			Dim drmktanal As New DataSet
			drmktanal = objCustAttr.OpenMkthAtrbForEdit(gStrCompCode, Trim(icmbTeam.SelectedItem.col2), "")
			If drmktanal.Tables(0).Rows.Count > 0 Then
				With myUtils
					' The combo is cleared before filling so repeated views do not add items
					' twice.
					icmbfgrSmanPool.Items.Clear()

					.Fill_IBISCombo(icmbfgrSmanPool, drmktanal, strMktAnalName)
				End With
			Else
				icmbfgrSmanPool.Items.Clear()
			End If
			' In UPDATE the editors start hidden; chksman_Click or EnterCell shows them again.
			If _StrMode = "UPDATE" Then
				icmbfgrSmanPool.Visible = False
				txtfgrSmanPool.Visible = False
			End If
			If fraFieldOfficerDetails.Visible = True Then
				chksman_Click()
			End If

			' Both flags end True, so later EnterCell events move the editors.
			blnIsInEnterCell = True
			blnIsInEnterCell1 = True
		Catch exp As Exception
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
    ''' <summary>
    ''' The combo always follows sState, but the ratio box is shown or hidden only when
    ''' SystemFSORatio is set.
    ''' </summary>
    Private Sub GridControlsSalesMan(ByVal sState As Boolean)
        icmbfgrSmanPool.Visible = sState
        If SystemFSORatio Then

            txtfgrSmanPool.Visible = sState
        End If
    End Sub
    Public Sub chksman_Click()
        Try
            ' Outside ADD and UPDATE the salesman editors are hidden. Inside those modes
            ' FillSalesman runs unless mblnTeamChanges is set.
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                If mblnTeamChanges = False Then
                    Dim objcust As New BusServices.bsCustomer
                    objcust.FillSalesman(gStrLocCode, gstrLastMarketingAttribute, "")
                End If
                fgrSmanPool.Visible = True

                If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                    If _StrMode = "ADD" Then
                        ' ADD resets the grid to a header and two empty rows. The combo goes over
                        ' column 2 and the ratio box over column 3 of the current row.
                        fgrSmanPool.Rows = 3

                        SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, fgrSmanPool)
                        SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, fgrSmanPool)

                    End If
                    If _StrMode = "UPDATE" Then
                        SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, fgrSmanPool)
                        SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, fgrSmanPool)

                    End If

                    ' Rows>1 means at least one data row, so the editors are shown and placed
                    ' again.
                    If fgrSmanPool.Rows > 1 Then
                        GridControlsSalesMan(True)
                        SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, fgrSmanPool)
                        SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, fgrSmanPool)
                    End If
                End If
            Else
                GridControlsSalesMan(False)
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    'UPGRADE_WARNING: Event fgrSmanPool.EnterCell may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
    Private Sub fgrSmanPool_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgrSmanPool.EnterCell
        Try
            ' Runs only while blnIsInEnterCell1 is True. It shows the ratio box whatever
            ' SystemFSORatio is, unlike GridControlsSalesMan.
            If blnIsInEnterCell1 = True Then
                SetControl(icmbfgrSmanPool, fgrSmanPool.Row, 2, fgrSmanPool)
                SetControl(txtfgrSmanPool, fgrSmanPool.Row, 3, fgrSmanPool)

                icmbfgrSmanPool.Visible = True
                txtfgrSmanPool.Visible = True

                blnIsInEnterCell1 = True
                blnIsInEnterCell = True
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    'UPGRADE_WARNING: Event txtBankName.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
    Private Sub txtBankName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBankName.TextChanged
        ' Each change copies the trimmed text into the current bank row. The target is whatever
        ' flxBankDetails.Row holds at that moment, so the row must be set before the text changes.
        flxBankDetails.TextMatrix(flxBankDetails.Row, 1) = Trim(txtBankName.Text)
    End Sub
    'UPGRADE_WARNING: Event txtBranchName.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
    Private Sub txtBranchName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBranchName.TextChanged
        flxBankDetails.TextMatrix(flxBankDetails.Row, 4) = Trim(txtBranchName.Text)
    End Sub
    'UPGRADE_WARNING: Event txtAccountNo.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
    Private Sub txtAccountNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccountNo.TextChanged
        flxBankDetails.TextMatrix(flxBankDetails.Row, 5) = Trim(txtAccountNo.Text)
    End Sub
    'UPGRADE_WARNING: Event icmbfgrSmanPool.Validated may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C7FEF605-B3A4-4D73-9AE7-157723EA5A00"'
    Private Sub icmbfgrSmanPool_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbfgrSmanPool.Validated
        Try
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                ' When IsSalesmanSelected reports a duplicate in ADD or UPDATE, the combo is
                ' cleared, the ratio is set to 0 and the method returns before the grid cells are
                ' written.
                If IsSalesmanSelected() = True Then
                    MsgBox("Salesman already selected for this pool", MsgBoxStyle.Information, "Message")
                    icmbfgrSmanPool.Text = ""
                    icmbfgrSmanPool.SelectedIndex = -1
                    txtfgrSmanPool.Text = 0
                    Exit Sub
                End If
            End If
            ' Column 2 gets col1 and column 1 gets col2, matching the load layout of id in 1 and
            ' name in 2. With no selection both cells are blanked.
            If icmbfgrSmanPool.SelectedItem IsNot Nothing Then
                fgrSmanPool.TextMatrix(fgrSmanPool.Row, 2) = icmbfgrSmanPool.SelectedItem.col1
                fgrSmanPool.TextMatrix(fgrSmanPool.Row, 1) = icmbfgrSmanPool.SelectedItem.col2
			Else
				fgrSmanPool.TextMatrix(fgrSmanPool.Row, 2) = ""
                fgrSmanPool.TextMatrix(fgrSmanPool.Row, 1) = ""
			End If
		Catch exp As Exception
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
End Class

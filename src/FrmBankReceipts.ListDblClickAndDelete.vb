Option Strict Off
Option Explicit On

Imports BusServices.WsBankReceipt

Partial Public Class FrmBankReceipts
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Loads the clicked list row into the header controls, fetches the receipt's ledger lines with
	''' GetBRBPData, writes the companion dataset to an XML file, fills flxBRBP in two passes, and
	''' then enables Edit and Delete according to the row's state.
	''' </summary>
	Private Sub flxBRBPList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxBRBPList.DblClick

		' RetVal is never changed in this method, so the Edit and Delete buttons depend only on
		' mblnCanEdit and mblnCanDelete.
		Dim RetVal As Boolean = True
		Dim brBusService As BusServices.bsBankReceipt
		Dim Ds As DataSet
		Dim DsTemp As DataSet
		Dim strCol1 As String
		Dim ReversalDate As DateTime

		Try


			' A single row means only the header row exists, so there is nothing to load.
			If flxBRBPList.Rows = 1 Then Exit Sub
			brBusService = New BusServices.bsBankReceipt
			Ds = New DataSet
			DsTemp = New DataSet


			Me.Cursor = System.Windows.Forms.Cursors.AppStarting


			' Column 3 holds the document key, which is kept in txtDocumentNumber.Tag; when it is
			' blank, no controls change and only the cursor is reset.
			If flxBRBPList.TextMatrix(flxBRBPList.Row, 3) <> "" Then

				' Runs before any field is overwritten and before a new XML file is written
				' further down.
				Delete_XmlFile()
				cmbAccount.SelectedIndex = -1
				cmbReceivedFrom.SelectedIndex = -1
				txtDocumentNumber.Tag = flxBRBPList.TextMatrix(flxBRBPList.Row, 3)
				txtDocumentNumber.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 1)
				Me.dtpDocumentDate.Checked = True
				Me.dtpDocumentDate.Value = CDate(flxBRBPList.TextMatrix(flxBRBPList.Row, 4))

				' FindString returns -1 when no item starts with the text, which clears the
				' selection; a cleared cmbReceivedFrom makes the SelectedItem.col2 access below
				' throw into the Catch.
				cmbAccount.SelectedIndex = cmbAccount.FindString(flxBRBPList.TextMatrix(flxBRBPList.Row, 6))
				cmbReceivedFrom.SelectedIndex = cmbReceivedFrom.FindString(flxBRBPList.TextMatrix(flxBRBPList.Row, 7))
				Me.txtChequeNo.Text = Trim(flxBRBPList.TextMatrix(flxBRBPList.Row, 8))
				Me.dtpChequeDate.Checked = True
				Me.dtpChequeDate.Value = CDate(flxBRBPList.TextMatrix(flxBRBPList.Row, 9))
				Me.dtpPayinSlipDate.Checked = True

				' The pay-in slip date in column 25 is optional; when it is blank the picker is
				' unchecked instead of passing empty text to CDate.
				If Not flxBRBPList.TextMatrix(flxBRBPList.Row, 25) = "" Then
					Me.dtpPayinSlipDate.Value = CDate(flxBRBPList.TextMatrix(flxBRBPList.Row, 25))
				Else
					Me.dtpPayinSlipDate.Checked = False
				End If
				' Both the text and the selection are reset so that a blank column 23 leaves
				' nothing from the previously loaded receipt.
				Me.cmbPayInSlip.Text = ""
				Me.cmbPayInSlip.SelectedIndex = -1
				Me.cmbPayInSlip.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 23)

				' The document amount and the total both take column 12, so they start out equal.
				Me.txtDocumentAmount.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 12)

				Me.txtTotalAmount.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 12)
				Me.txtRemarks.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 17)
				' Setting SelectedText after clearing Text puts the column 11 value into the
				' combo's edit box; the plain text box receives the same value.
				Me.cmbBranchName.Text = ""
				Me.cmbBranchName.SelectedText = flxBRBPList.TextMatrix(flxBRBPList.Row, 11)
				Me.txtBranchName.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 11)

				Me.cmbDrawnOnBank.Text = ""
				Me.cmbDrawnOnBank.SelectedText = flxBRBPList.TextMatrix(flxBRBPList.Row, 10)
				Me.txtDrawnonBank.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 10)

				' The slip number and its label are shown when column 24 has a value; otherwise the
				' number is cleared and their visibility is left as it was.
				If Not flxBRBPList.TextMatrix(flxBRBPList.Row, 24) = "" Then
					Me.txtPayinslipNo.Text = flxBRBPList.TextMatrix(flxBRBPList.Row, 24)
					Me.txtPayinslipNo.Visible = True
					Me.lblSlipNo.Visible = True
				Else
					Me.txtPayinslipNo.Text = ""
				End If

				' A non-blank column 22 marks a receipt that has already been reversed; that value
				' is passed to GetChequeReversalDate to show when the reversal happened.
				If flxBRBPList.TextMatrix(flxBRBPList.Row, 22) <> "" Then

					Me.lblChequeReversal.Visible = True
					Me.DtpDocReversalDate.Visible = True
					Me.DtpDocReversalDate.Enabled = True

					ReversalDate = brBusService.GetChequeReversalDate(flxBRBPList.TextMatrix(flxBRBPList.Row, 22))

					Me.DtpDocReversalDate.Value = ReversalDate
					' CmdDelete_Click compares against this exact text, ignoring case, to refuse a
					' second reversal; the search-mode wording below replaces it, and Delete is
					' also disabled a few lines down.
					Me.txtInformation.Text = "This Cheque is Already Cancelled"
					' When gstrAllRecieptsForSearch is "TRUE" in any case, the type code in column
					' 26 (C, B, P or D) chooses the wording; any other code keeps the generic
					' message.
					If UCase(Me.gstrAllRecieptsForSearch) = "TRUE" Then
						If flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "C" Then
							Me.txtInformation.Text = "This Proper Cheque is Already Cancelled"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "B" Then
							Me.txtInformation.Text = "This Blank Cheque is Already Cancelled"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "P" Then
							Me.txtInformation.Text = "This Post Dated Cheque is Already Cancelled"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "D" Then
							Me.txtInformation.Text = "This DD is Already Cancelled"
						End If
					End If
					Me.CmdDelete.Enabled = False
					Me.txtInformation.ForeColor = Color.Red

				Else
					Me.lblChequeReversal.Visible = False
					Me.DtpDocReversalDate.Visible = False
					Me.DtpDocReversalDate.Enabled = False
					Me.txtInformation.Text = ""

					' The type name is appended with a leading space to the cleared text, so code
					' "C" gives " Proper Cheque".
					If UCase(Me.gstrAllRecieptsForSearch) = "TRUE" Then
						If flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "C" Then
							Me.txtInformation.Text = Me.txtInformation.Text + " Proper Cheque"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "B" Then
							Me.txtInformation.Text = Me.txtInformation.Text + " Blank Cheque"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "P" Then
							Me.txtInformation.Text = Me.txtInformation.Text + " Post Dated Cheque"
						ElseIf flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = "D" Then
							Me.txtInformation.Text = Me.txtInformation.Text + " Demand Draft"
						End If
					End If

					' For a receipt that has not been reversed, Delete (cheque bounce) follows the
					' user's delete right, and the reversal date defaults to the login date.
					Me.CmdDelete.Enabled = RetVal And mblnCanDelete
					Me.DtpDocReversalDate.Value = gStrLoginDate

				End If

				' Column 27 is the clearing date; a checked clearing picker is what
				' CmdDelete_Click uses to refuse reversing a cleared cheque.
				If Not flxBRBPList.TextMatrix(flxBRBPList.Row, 27) = "" Then
					Me.LblChqClearingDt.Visible = True
					Me.DtpChqClearingDate.Visible = True
					Me.DtpChqClearingDate.Checked = True
					Me.DtpChqClearingDate.Value = CDate(flxBRBPList.TextMatrix(flxBRBPList.Row, 27))
				Else
					Me.DtpChqClearingDate.Checked = False
				End If


				' The grid is cut back to its header row before it is refilled.
				flxBRBP.Rows = 1
				' The '*' replacement applies only to the file-name copy, because '*' is not
				' allowed in Windows file names; for example, party "AB*12" with document "BR001"
				' gives "AB_12_BR001.xml" under gstrFilePath_IbisParameter.
				strCol1 = CStr(Me.cmbReceivedFrom.SelectedItem.col2)
				If strCol1.Contains("*") = True Then
					strCol1 = strCol1.Replace("*", "_")
				End If

				' The service call gets the unaltered col2 value; DsTemp, passed in here, is the
				' dataset that is written to XML next.
				Ds = brBusService.GetBRBPData(txtDocumentNumber.Tag, CStr(Me.cmbReceivedFrom.SelectedItem.col2), gStrCompCode, DsTemp)

				DsTemp.WriteXml(gstrFilePath_IbisParameter & strCol1 & "_" & Trim(txtDocumentNumber.Text) & ".xml")

				' The first pass skips Seq_Id '00' and account GG00000015, and the second pass
				' adds the GG00000015 lines afterwards, so those always sit at the bottom of the
				' grid; Seq_Id '00' lines appear in neither pass.
				Ds.Tables(0).DefaultView.RowFilter = " (Seq_Id <>'00' and Acc_id <>'GG00000015') "


				blnIsInEnterCell = False

				If Ds.Tables(0).DefaultView.Count > 0 Then
					' Each line appends one row; columns 3 and 5 both take acc_name, column 13 is
					' tagged "ARAP", and column 14 stays empty because it is where cmdArap is
					' placed.
					For IntRowNo = 0 To Ds.Tables(0).DefaultView.Count - 1

						flxBRBP.Rows = flxBRBP.Rows + 1
						flxBRBP.Row = flxBRBP.Rows - 1
						flxBRBP.TextMatrix(flxBRBP.Row, 1) = Ds.Tables(0).DefaultView.Item(IntRowNo)("Lob_Name")
						flxBRBP.TextMatrix(flxBRBP.Row, 2) = Ds.Tables(0).DefaultView.Item(IntRowNo)("LOB_ID")
						flxBRBP.TextMatrix(flxBRBP.Row, 3) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_name")
						flxBRBP.TextMatrix(flxBRBP.Row, 4) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_code")
						flxBRBP.TextMatrix(flxBRBP.Row, 5) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_name")
						flxBRBP.TextMatrix(flxBRBP.Row, 6) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acC_id")
						flxBRBP.TextMatrix(flxBRBP.Row, 7) = ""
						' The amount is formatted to two decimals and its group separators are
						' removed, so 1234.5 becomes "1,234.50" and then "1234.50"; the second
						' pass keeps the separators.
						flxBRBP.TextMatrix(flxBRBP.Row, 8) = Replace(FormatNumber(Ds.Tables(0).DefaultView.Item(IntRowNo)("DAMOUNT"), 2), ",", "")
						flxBRBP.TextMatrix(flxBRBP.Row, 9) = Replace(FormatNumber(Ds.Tables(0).DefaultView.Item(IntRowNo)("CAMOUNT"), 2), ",", "")
						flxBRBP.TextMatrix(flxBRBP.Row, 10) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 11) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 12) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 13) = "ARAP"
						flxBRBP.TextMatrix(flxBRBP.Row, 15) = Ds.Tables(0).DefaultView.Item(IntRowNo)("dOC_ID")
						flxBRBP.TextMatrix(flxBRBP.Row, 16) = Ds.Tables(0).DefaultView.Item(IntRowNo)("SEQ_ID")
					Next

				End If

				Me.cmbAccountName.Text = ""
				Me.CmbLob.Text = ""
				Ds.Tables(0).DefaultView.RowFilter = "Acc_id ='GG00000015'"
				If Ds.Tables(0).DefaultView.Count > 0 Then
					For IntRowNo = 0 To Ds.Tables(0).DefaultView.Count - 1

						flxBRBP.Rows = flxBRBP.Rows + 1
						flxBRBP.Row = flxBRBP.Rows - 1
						' Both combos end up holding the last GG00000015 line's values; they were
						' cleared just before, so they stay blank when no such line exists.
						Me.cmbAccountName.Text = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_name")
						Me.CmbLob.Text = Ds.Tables(0).DefaultView.Item(IntRowNo)("Lob_Name")
						flxBRBP.TextMatrix(flxBRBP.Row, 1) = Ds.Tables(0).DefaultView.Item(IntRowNo)("Lob_Name")
						flxBRBP.TextMatrix(flxBRBP.Row, 2) = Ds.Tables(0).DefaultView.Item(IntRowNo)("LOB_ID")
						flxBRBP.TextMatrix(flxBRBP.Row, 3) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_name")
						flxBRBP.TextMatrix(flxBRBP.Row, 4) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_code")
						flxBRBP.TextMatrix(flxBRBP.Row, 5) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acc_name")
						flxBRBP.TextMatrix(flxBRBP.Row, 6) = Ds.Tables(0).DefaultView.Item(IntRowNo)("acC_id")
						flxBRBP.TextMatrix(flxBRBP.Row, 7) = ""

						flxBRBP.TextMatrix(flxBRBP.Row, 8) = FormatNumber(Ds.Tables(0).DefaultView.Item(IntRowNo)("DAMOUNT"), 2)
						flxBRBP.TextMatrix(flxBRBP.Row, 9) = FormatNumber(Ds.Tables(0).DefaultView.Item(IntRowNo)("CAMOUNT"), 2)
						flxBRBP.TextMatrix(flxBRBP.Row, 10) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 11) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 12) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 13) = "ARAP"
						flxBRBP.TextMatrix(flxBRBP.Row, 15) = Ds.Tables(0).DefaultView.Item(IntRowNo)("dOC_ID")
						flxBRBP.TextMatrix(flxBRBP.Row, 16) = Ds.Tables(0).DefaultView.Item(IntRowNo)("SEQ_ID")
					Next

				End If

				Ds = Nothing
				brBusService = Nothing
				DsTemp = Nothing

				Me.sstabMain.SelectedTab = sstabDetails

				Me.GrpMain.Enabled = True
				Me.GrpFooter.Enabled = True
				' Edit follows the user's edit right; the detail-entry controls are hidden until a
				' cell is entered.
				Me.CmdEdit.Enabled = RetVal And Me.mblnCanEdit

				Me.CmbLob.Visible = False
				Me.cmbAccountName.Visible = False
				Me.txtAmount.Visible = False
				Me.txtDeductions.Visible = False
				Me.txtInvno.Visible = False
				cmdArap.Visible = False
				cmbDrawnOnBank.Enabled = False
				cmbBranchName.Enabled = False
				' After the loops, flxBRBP.Row is the last row added (row 0 if none were added),
				' so cmdArap is positioned on column 14 of that row.
				SetControl(cmdArap, flxBRBP.Row, 14, flxBRBP)
				flxBRBP.Enabled = True
				cmdArap.Visible = True

			End If

			Me.Cursor = System.Windows.Forms.Cursors.Default


		Catch exp As Exception
			' Parse and service errors are shown both in txtInformation and in a message box;
			' controls filled before the error keep their new values.
			txtInformation.Text = "ERROR : " & exp.Message
			Me.Cursor = System.Windows.Forms.Cursors.Default
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")

		End Try


	End Sub

	''' <summary>
	''' Runs the cheque-bounce checks in order (already cancelled, division, transaction date, form,
	''' loaded document, dates, clearing) and, only if all pass, shows grpReverseCheque; the
	''' reversal itself is not performed here.
	''' </summary>
	Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click


		Dim bRec As BusServices.WsBankReceipt.BankReceipt
		Dim crdBusService As BusServices.bsBankReceipt
		Dim obsOrder As BusServices.bsOrderEntry
		Dim DdBusService As BusServices.bsMiscelleanous
		Dim utils As Utilities.Utilities

		Dim strStartDate As Date
		Dim chkdivo As Boolean
		Dim i As Integer
		Dim ex As Exception


		' Does nothing unless the user has delete rights and the button is currently enabled.
		If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub
		DdBusService = New BusServices.bsMiscelleanous
		utils = New Utilities.Utilities
		crdBusService = New BusServices.bsBankReceipt
		obsOrder = New BusServices.bsOrderEntry
		bRec = New BusServices.WsBankReceipt.BankReceipt


		' The reversal date picker starts disabled on every attempt and is enabled again only for
		' the users listed further down.
		Me.DtReverseDate.Enabled = False

		Try
			Me.Cursor = System.Windows.Forms.Cursors.AppStarting

			If UCase(Me.txtInformation.Text) = UCase("This Cheque is Already Cancelled") Then
				MsgBox("This Cheque is Already Cancelled U Cannot Again Cancelled It.", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If

			' With the division check on, at least one grid row's LOB id in column 2 must equal
			' gStrLOBCode; for example, rows "L01" and "L02" with login division "L03" are
			' refused.
			If UCase(gstrCheckDivisionforChequeBounce) = "TRUE" Then
				For i = 1 To flxBRBP.Rows - 1
					If Trim(flxBRBP.TextMatrix(i, 2)) = gStrLOBCode Then
						chkdivo = True
						Exit For
					End If
				Next
				If chkdivo = False Then
					MsgBox("This cheque does not contain Login Division", MsgBoxStyle.Information, "Message")
					Exit Sub
				End If
			End If

			Dim ErrorString As String
			' strStartDate is passed with its default value; a non-empty result is shown and the
			' handler leaves without a reversal.
			ErrorString = obsOrder.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, strStartDate, gStrLOBCode)

			If ErrorString <> "" Then
				MsgBox(ErrorString, MsgBoxStyle.Information, "Error Message")
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If
			If ValidateForm() = False Then
				DdBusService = Nothing
				utils = Nothing
				crdBusService = Nothing
				obsOrder = Nothing
				Exit Sub
			End If


			Me.sstabMain.SelectedTab = sstabDetails

			' The Tag is set by the list double-click; when it is blank, no receipt has been
			' loaded.
			If Trim(CStr(Me.txtDocumentNumber.Tag)) = "" Then
				MsgBox("No Data for Cheque Bounce", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If



			' Both dates are converted with DateInUIFormat and back through CDate before they are
			' compared; a bounce date earlier than the document date is refused, and the same day
			' is allowed.
			If DateTime.Compare(CDate(utils.DateInUIFormat(Me.DtpDocReversalDate.Value)), CDate(utils.DateInUIFormat(Me.dtpDocumentDate.Value))) < 0 Then
				MsgBox("Cheque Bounce Date should not be less than DocumentDate.", MsgBoxStyle.Information, "Message")
				If Me.DtpDocReversalDate.Visible = True Then Me.DtpDocReversalDate.Focus()
				Exit Sub
			End If

			' A checked clearing date on or before the login date counts as cleared; for example,
			' clearing on the 10th with a login on the 12th is refused, while clearing on the 15th
			' is allowed.
			If Me.DtpChqClearingDate.Checked = True And DateTime.Compare(Me.DtpChqClearingDate.Value, gStrLoginDate) <= 0 Then
				MsgBox("This cheque is already cleared,You Cannot Cancelled it. ", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If

			' Wrapping the user id in commas prevents partial matches, so "U1" does not match
			' ",U12,"; the first and last entries of the list need surrounding commas to match.
			If gstrEnableDocDateForUsers.Contains("," & gstrUserId & ",") Then
				Me.DtReverseDate.Enabled = True
			End If

			Me.grpReverseCheque.Visible = True
			Me.grpReverseCheque.BringToFront()

			DdBusService = Nothing
			utils = Nothing
			crdBusService = Nothing
			obsOrder = Nothing
			Me.Cursor = System.Windows.Forms.Cursors.Default

			Exit Sub

		Catch ex
			txtInformation.Text = "ERROR : " & ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
			Me.Cursor = System.Windows.Forms.Cursors.Default

		Finally
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End Try

	End Sub

	''' <summary>
	''' A click anywhere on the list unchecks every item in it.
	''' </summary>
	Private Sub lstBlankCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBlankCheques.Click
		For IntRowNo = 0 To lstBlankCheques.Items.Count - 1
			lstBlankCheques.Items(IntRowNo).Checked = False
		Next
	End Sub

	''' <summary>
	''' Only in ADD or EDIT mode: copies the chosen account into the current grid row (col3 to
	''' column 4, col2 to column 6, col1 to column 5); no selection or a blank col1 clears those
	''' cells and the combo.
	''' </summary>
	Private Sub cmbAccountName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccountName.Validated

		Try
			If _StrMode = "ADD" Or _StrMode = "EDIT" Then

				If Not cmbAccountName.SelectedItem Is Nothing Then
					If Not cmbAccountName.SelectedItem.COL1 = "" Then
						flxBRBP.TextMatrix(flxBRBP.Row, 4) = cmbAccountName.SelectedItem.col3
						flxBRBP.TextMatrix(flxBRBP.Row, 6) = cmbAccountName.SelectedItem.col2
						flxBRBP.TextMatrix(flxBRBP.Row, 5) = cmbAccountName.SelectedItem.col1

					Else
						flxBRBP.TextMatrix(flxBRBP.Row, 4) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 6) = ""
						flxBRBP.TextMatrix(flxBRBP.Row, 5) = ""
						Me.cmbAccountName.SelectedIndex = -1
					End If
				Else
					flxBRBP.TextMatrix(flxBRBP.Row, 4) = ""
					flxBRBP.TextMatrix(flxBRBP.Row, 6) = ""
					flxBRBP.TextMatrix(flxBRBP.Row, 5) = ""
					Me.cmbAccountName.SelectedIndex = -1
				End If

			End If

		Catch exp As Exception
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")

		End Try
	End Sub

	''' <summary>
	''' Unlike the account handler, this runs in any mode; no selection or a blank col1 leaves the
	''' row's line-of-business cells unchanged.
	''' </summary>
	Private Sub CmbLob_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLob.Validated

		Try

			If Me.CmbLob.SelectedItem IsNot Nothing Then
				If Not Me.CmbLob.SelectedItem.COL1 = "" Then
					flxBRBP.TextMatrix(flxBRBP.Row, 2) = CmbLob.SelectedItem.col2
					flxBRBP.TextMatrix(flxBRBP.Row, 1) = CmbLob.SelectedItem.col1
					flxBRBP.TextMatrix(flxBRBP.Row, 13) = "ARAP"
				End If
			End If


		Catch exp As Exception
			MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")

		End Try

	End Sub

End Class

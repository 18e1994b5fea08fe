Imports BusComm = BusServices.WsRGA
Imports Utilities
Imports BusinessComponent

Partial Public Class frmRgaNew
	Inherits System.Windows.Forms.Form
#Region " Coding on 09-Sep-2005"
	Private Sub FrmRGA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		' Ctrl+letter presses arrive as control characters whose code is the letter's key code
		' minus 64, so Ctrl+A is 65 - 64 = 1 and clicks Add; Ctrl+S saves, Ctrl+F finds and Ctrl+R
		' clears the form through the same buttons, so each shortcut passes through that button's
		' own handler and checks.
		If Asc(e.KeyChar) = System.Windows.Forms.Keys.A - 64 Then
			CmdAdd.PerformClick()
		ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.S - 64 Then
			CmdSave.PerformClick()
		ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.F - 64 Then
			CmdFind.PerformClick()
		ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.R - 64 Then
			CmdCancel.PerformClick()
		ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter And grpInvoice.Visible = True Then
			cmdInvOk.PerformClick()
		ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape And grpInvoice.Visible = True Then
			cmdInvCancel.PerformClick()
		End If
	End Sub
#End Region

#Region "Cancel SubRoutine Coding on 09-Sep-2005"
	''' <summary>
	''' Puts the form back to its idle state: headers blank, dates reset to the login date and
	''' unchecked, lists unselected, grids unbound, invoice panel hidden and the mode string
	''' cleared. CmdAdd calls this first, so anything it leaves set carries into a new return.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
		Try
			txtRgaNo.Text = ""
			txtRgaNo.Enabled = True
			DtpRGADate.Value = gStrLoginDate
			DtpRGADate.Checked = False
			DtpRGADate.Enabled = True
			TxtRefNo.Text = ""
			DtpRefDate.Value = gStrLoginDate
			DtpRefDate.Checked = False
			txtLRNo.Text = ""
			DtpLRDate.Value = gStrLoginDate
			DtpLRDate.Checked = False
			dtpInvoiceDate.Checked = False
			dtpInvoiceDate.Value = gStrLoginDate
			CmbCustCode.SelectedIndex = -1
			cmbCustName.SelectedIndex = -1
			CmbProdCode.SelectedIndex = -1
			cmbProdName.SelectedIndex = -1
			cmbReason.SelectedIndex = -1
			cmbBatch.Text = ""
			cmbBatch.SelectedIndex = -1
			CmbCustCode.Enabled = True
			cmbCustName.Enabled = True
			CmbProdCode.Enabled = True
			cmbProdName.Enabled = True
			cmbReason.Enabled = True
			dgrdDetails.DataSource = Nothing
			dgrdDetails.ReadOnly = True
			' Add and Find come back only as far as the mblnCanAdd and mblnCanFind flags allow;
			' Edit, Delete and Save stay off until a mode is entered.
			CmdAdd.Enabled = mblnCanAdd
			CmdFind.Enabled = mblnCanFind
			CmdEdit.Enabled = False
			CmdDelete.Enabled = False
			CmdSave.Enabled = False
			'Time Being
			cmdCreditNote.Enabled = False
			txtCartonNo.Text = ""
			txtCartonRefNo.Text = ""
			txtInformation.Text = ""
			txtRemarks.Text = ""
			txtRgaValue.Text = ""
			TxtStatus.Text = ""
			txtBatch.Text = ""
			txtMfgExpDate.Text = ""
			txtInvoiceNo.Text = ""
			LblStatus.Text = ""
			dgrdList.DataSource = Nothing
			dgrdInvDetails.DataSource = Nothing
			dgrdDetails.DataSource = Nothing
			grpInvoice.Visible = False
			grpInvoice.SendToBack()
			' An empty mode means neither the ADD branch nor the table branch of cmdInvOk_Click is
			' assumed, and the customer handlers leave chkCST alone.
			strMODE = ""
			chkCST.Checked = False
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try

	End Sub
#End Region

#Region "Details Grid Coding on 09-Sep-2005"
	Private Sub dgrdDetails_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdDetails.CellContentClick

	End Sub

#End Region

#Region "Invoice Details Ok Clicked on 09-Sep-2005"
	''' <summary>
	''' Copies every ticked invoice line from the invoice panel into the returned-lines grid,
	''' tagging each with the selected product, the batch text, the product's line of business and a
	''' computed return value. It stops with a message when nothing is ticked or ValidateInvDetails
	''' refuses the entries.
	''' </summary>
	Private Sub cmdInvOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvOk.Click
		Dim strPRODLOBNAME As String
		Dim PROD_LOB_ID As String
		Dim intRow As Integer
		Dim dblValue As Double
		Try
			Dim objRgaGen As New BusServices.WsRGA.WsRGA()
			Dim blnrecordinserted As Boolean = False
			' The loop stops at the first ticked row; one is enough to go on.
			For i As Integer = 0 To dgrdInvDetails.Rows.Count - 1
				If dgrdInvDetails.Rows(i).Cells("Select").Value = True Then
					blnrecordinserted = True
					Exit For
				End If
			Next
			If blnrecordinserted = False Then
				MsgBox("Select atleast one Invoice", MsgBoxStyle.Information, "Message")
				Return
			End If

			If ValidateInvDetails() = False Then Return

			'Get the Product Line of Business from the DB
			PROD_LOB_ID = objRgaGen.GetProductDivision(gStrCompCode, gStrLocCode, cmbProdName.SelectedValue, strPRODLOBNAME)

			' dtDet is used only outside ADD mode, where the details grid is bound to a table; in
			' ADD mode rows are added to the grid directly.
			Dim dtDet As DataTable = dgrdDetails.DataSource
			Dim R As Integer
			For R = 0 To dgrdInvDetails.Rows.Count - 1
				If dgrdInvDetails.Rows(R).Cells("Select").Value = True Then
					If strMODE = "ADD" Then
						' The index is read before Rows.Add, and every cell below is written
						' through it, so the written row depends on where the grid places the
						' added row.
						intRow = dgrdDetails.RowCount - 1
						With dgrdDetails
							.Rows.Add()
							' Product name, code, near-expiry months, UCP and batch flag all come
							' from the product list's table at the selected index, so a product
							' must be selected.
							.Rows(intRow).Cells("PROD_NAME").Value = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_NAME")
							.Rows(intRow).Cells("PROD_CODE").Value = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_CODE")
							.Rows(intRow).Cells("PROD_ID").Value = cmbProdName.SelectedValue
							.Rows(intRow).Cells("NearExpMonths").Value = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_NEAR_EXP_MONTH")
							.Rows(intRow).Cells("UCP").Value = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("UCP")
							.Rows(intRow).Cells("BATCH_ITEM").Value = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("BATCH_ITEM")
							.Rows(intRow).Cells("BATCH_ID").Value = txtBatch.Text
							' Dates are stored as dd/MM/yyyy text, not as date values.
							.Rows(intRow).Cells("MFG_DATE").Value = Format(dgrdInvDetails.Rows(R).Cells("MFG_DATE").Value, "dd/MM/yyyy")
							.Rows(intRow).Cells("EXP_DATE").Value = Format(dgrdInvDetails.Rows(R).Cells("EXP_DATE").Value, "dd/MM/yyyy")
							.Rows(intRow).Cells("INV_ID").Value = dgrdInvDetails.Rows(R).Cells("DOC_ID").Value
							.Rows(intRow).Cells("INV_DATE").Value = Format(dgrdInvDetails.Rows(R).Cells("INV_DATE").Value, "dd/MM/yyyy")
							.Rows(intRow).Cells("INV_NO").Value = dgrdInvDetails.Rows(R).Cells("INV_NO").Value
							.Rows(intRow).Cells("MAIN_SEQ").Value = dgrdInvDetails.Rows(R).Cells("SEQ_ID").Value
							.Rows(intRow).Cells("LOB_ID").Value = dgrdInvDetails.Rows(R).Cells("LOB_ID").Value
							.Rows(intRow).Cells("PROD_LOB_ID").Value = PROD_LOB_ID
							.Rows(intRow).Cells("LOB_NAME").Value = strPRODLOBNAME

							.Rows(intRow).Cells("INV_QTY").Value = dgrdInvDetails.Rows(R).Cells("INV_QTY").Value
							.Rows(intRow).Cells("INV_FQTY").Value = dgrdInvDetails.Rows(R).Cells("INV_FQTY").Value
							.Rows(intRow).Cells("RET_QTY").Value = dgrdInvDetails.Rows(R).Cells("RET_QTY").Value
							.Rows(intRow).Cells("RET_FQTY").Value = dgrdInvDetails.Rows(R).Cells("RET_FQTY").Value
							.Rows(intRow).Cells("MRP").Value = dgrdInvDetails.Rows(R).Cells("MRP").Value
							.Rows(intRow).Cells("DISC_RATE").Value = 0
							.Rows(intRow).Cells("RATE").Value = dgrdInvDetails.Rows(R).Cells("RATE").Value
							.Rows(intRow).Cells("PRICE").Value = dgrdInvDetails.Rows(R).Cells("PRICE").Value
							.Rows(intRow).Cells("STAX").Value = dgrdInvDetails.Rows(R).Cells("STAX").Value
							.Rows(intRow).Cells("CASH_DISC").Value = dgrdInvDetails.Rows(R).Cells("DISC_PER").Value
							.Rows(intRow).Cells("SP_DISC").Value = dgrdInvDetails.Rows(R).Cells("SP_DISC").Value
							.Rows(intRow).Cells("OCT_RATE").Value = dgrdInvDetails.Rows(R).Cells("OCT_RATE").Value

							'Value calculation on MRP or PRICE
							If UCase(gblnIsRGAOnMRP) = "TRUE" Then
								dblValue = (Val(.Rows(intRow).Cells("RET_QTY").Value) - Val(.Rows(intRow).Cells("RET_FQTY").Value)) * Val(.Rows(intRow).Cells("MRP").Value)
							Else
								dblValue = (Val(.Rows(intRow).Cells("RET_QTY").Value) - Val(.Rows(intRow).Cells("RET_FQTY").Value)) * Val(.Rows(intRow).Cells("PRICE").Value)
							End If
							.Rows(intRow).Cells("VALUE").Value = dblValue

							dtReason.DefaultView.RowFilter = ""
							' The reason name is looked up by the invoice row's REASON_ID; when no
							' reason matches, DefaultView(0) throws and the Catch below shows the
							' message, leaving the lines copied so far in place.
							dtReason.DefaultView.RowFilter = "REASON_ID='" & dgrdInvDetails.Rows(R).Cells("REASON_ID").Value & "'"
							.Rows(intRow).Cells("REASON").Value = dtReason.DefaultView(0).Item("REASON_NAME")
							' The stored reason id is taken from the invoice row's REASON cell,
							' not the REASON_ID cell used for the lookup.
							.Rows(intRow).Cells("REASON_ID").Value = dgrdInvDetails.Rows(R).Cells("REASON").Value
							.Rows(intRow).Cells("UPDATESTOCK").Value = dgrdInvDetails.Rows(R).Cells("UPDATESTOCK").Value

							'Report
							.Rows(intRow).Cells("C_REF_NO").Value = dgrdInvDetails.Rows(R).Cells("C_REF_NO").Value
							.Rows(intRow).Cells("C_NO").Value = dgrdInvDetails.Rows(R).Cells("C_NO").Value
						End With
					Else
						' Outside ADD mode the line becomes a new row of the bound table, whose
						' column names differ from the grid's (QTY, FQTY, MAIN_ID, OLD_INV_NO,
						' PROD_VALUE and so on).
						Dim inewrow As DataRow

						inewrow = dtDet.NewRow
						With inewrow
							.Item("PROD_NAME") = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_NAME")
							.Item("PROD_CODE") = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_CODE")
							.Item("PROD_ID") = cmbProdName.SelectedValue
							.Item("PROD_NEAR_EXP_MONTH") = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_NEAR_EXP_MONTH")
							.Item("UCP") = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("UCP")
							.Item("BATCH_ITEM") = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("BATCH_ITEM")
							.Item("BATCH_ID") = txtBatch.Text
							.Item("MFG_DATE") = Format(dgrdInvDetails.Rows(R).Cells("MFG_DATE").Value, "dd/MM/yyyy")
							.Item("EXP_DATE") = Format(dgrdInvDetails.Rows(R).Cells("EXP_DATE").Value, "dd/MM/yyyy")
							.Item("MAIN_ID") = dgrdInvDetails.Rows(R).Cells("DOC_ID").Value
							.Item("OLD_DATE") = Format(dgrdInvDetails.Rows(R).Cells("INV_DATE").Value, "dd/MM/yyyy")
							.Item("OLD_INV_NO") = dgrdInvDetails.Rows(R).Cells("INV_NO").Value
							.Item("MAIN_SEQ") = dgrdInvDetails.Rows(R).Cells("SEQ_ID").Value
							.Item("LOB_ID") = dgrdInvDetails.Rows(R).Cells("LOB_ID").Value
							.Item("PROD_LOB_ID") = PROD_LOB_ID
							.Item("INV_QTY") = dgrdInvDetails.Rows(R).Cells("INV_QTY").Value
							.Item("INV_FQTY") = dgrdInvDetails.Rows(R).Cells("INV_FQTY").Value
							.Item("QTY") = dgrdInvDetails.Rows(R).Cells("RET_QTY").Value
							.Item("FQTY") = dgrdInvDetails.Rows(R).Cells("RET_FQTY").Value
							.Item("MRP") = dgrdInvDetails.Rows(R).Cells("MRP").Value
							.Item("DISC_RATE") = 0
							.Item("RATE") = dgrdInvDetails.Rows(R).Cells("RATE").Value
							.Item("PRICE") = dgrdInvDetails.Rows(R).Cells("PRICE").Value
							.Item("STAX_RATE") = dgrdInvDetails.Rows(R).Cells("STAX").Value
							.Item("CASH_DISC") = dgrdInvDetails.Rows(R).Cells("DISC_PER").Value
							.Item("SP_DISC") = dgrdInvDetails.Rows(R).Cells("SP_DISC").Value
							.Item("OCT_RATE") = dgrdInvDetails.Rows(R).Cells("OCT_RATE").Value

							'Value calculation on MRP or PRICE, excluding non billed qty
							If UCase(gblnIsRGAOnMRP) = "TRUE" Then
								' Same pricing rule as in ADD mode, applied to the row's QTY, FQTY
								' and MRP or PRICE fields.
								dblValue = (Val(.Item("QTY")) - Val(.Item("FQTY"))) * Val(.Item("MRP"))
							Else
								dblValue = (Val(.Item("QTY")) - Val(.Item("FQTY"))) * Val(.Item("PRICE"))
							End If
							.Item("PROD_VALUE") = dblValue

							dtReason.DefaultView.RowFilter = ""
							dtReason.DefaultView.RowFilter = "REASON_ID='" & dgrdInvDetails.Rows(R).Cells("REASON_ID").Value & "'"
							.Item("REASON_NAME") = dtReason.DefaultView(0).Item("REASON_NAME")
							.Item("REASON_ID") = dgrdInvDetails.Rows(R).Cells("REASON").Value
							.Item("UPDATE_STOCK") = dgrdInvDetails.Rows(R).Cells("UPDATESTOCK").Value

							'Report
							.Item("CARTON_REF_NO") = dgrdInvDetails.Rows(R).Cells("C_REF_NO").Value
							.Item("NO_OF_CARTONS") = dgrdInvDetails.Rows(R).Cells("C_NO").Value
						End With
						dtDet.Rows.Add(inewrow)
						' AcceptChanges right after the add marks the row unchanged, so the table
						' reports no pending addition for it.
						dtDet.AcceptChanges()
					End If
				End If
			Next

			' After copying, the panel is hidden and the batch inputs cleared so the next product
			' starts from empty batch fields.
			cmbProdName.Focus()
			grpInvoice.Visible = False
			txtBatch.Text = ""
			cmbBatch.SelectedIndex = -1
			cmbBatch.Text = ""
			txtMfgExpDate.Text = ""
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
#End Region

#Region "Customer Code Changed on 09-Sep-2005"
	''' <summary>
	''' Keeps the customer name list in step with the code list by setting its text from the
	''' ACC_NAME of the chosen row; the name handler does the reverse.
	''' </summary>
	Private Sub CmbCustCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustCode.SelectedIndexChanged
		Try
			If CmbCustCode.SelectedIndex = -1 Then
				cmbCustName.SelectedIndex = -1
			Else
				cmbCustName.Text = CType(CmbCustCode.DataSource, DataTable).Rows(CmbCustCode.SelectedIndex).Item("ACC_NAME")
				' A customer change inside ADD or EDIT mode unticks chkCST, so the choice is made
				' again per customer.
				If (strMODE = "ADD") Or (strMODE = "EDIT") Then
					chkCST.Checked = False
				End If
				' chkCST can be ticked only for customers whose TAX_BASE is "O".
				If CType(CmbCustCode.DataSource, DataTable).Rows(CmbCustCode.SelectedIndex).Item("TAX_BASE") = "O" Then
					chkCST.Enabled = True
				Else
					chkCST.Enabled = False
				End If
			End If
			' Lines already entered are dropped because they were taken from another customer's
			' invoices.
			dgrdDetails.Rows.Clear()
			grpInvoice.Visible = False
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try

	End Sub
#End Region

#Region "Customer Name Changed on 09-Sep-2005"
	Private Sub cmbCustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustName.SelectedIndexChanged
		Try
			If cmbCustName.SelectedIndex = -1 Then
				CmbCustCode.SelectedIndex = -1
			Else
				' Mirror of the code handler: sets the code list's text from ACC_CODE of the
				' chosen name row.
				CmbCustCode.Text = CType(cmbCustName.DataSource, DataTable).Rows(cmbCustName.SelectedIndex).Item("ACC_CODE")
				If (strMODE = "ADD") Or (strMODE = "EDIT") Then
					chkCST.Checked = False
				End If
				If CType(cmbCustName.DataSource, DataTable).Rows(cmbCustName.SelectedIndex).Item("TAX_BASE") = "O" Then
					chkCST.Enabled = True
				Else
					chkCST.Enabled = False
				End If
			End If
			' The grid is unbound before its rows are cleared.
			dgrdDetails.DataSource = Nothing
			dgrdDetails.Rows.Clear()
			grpInvoice.Visible = False
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
#End Region

#Region "Product Code Changed on 09-Sep-2005"
	Private Sub CmbProdCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProdCode.SelectedIndexChanged
		Try
			' A bound ComboBox does not allow its Items to be changed, so the data source is
			' removed before Items.Clear empties the batch list for the new product.
			cmbBatch.DataSource = Nothing
			cmbBatch.Items.Clear()
			If CmbProdCode.SelectedIndex = -1 Then
				cmbProdName.SelectedIndex = -1
			Else
				' Setting the name list's text selects the matching name, which in turn sets the
				' code list's text, keeping both on one product.
				cmbProdName.Text = CType(CmbProdCode.DataSource, DataTable).Rows(CmbProdCode.SelectedIndex).Item("PROD_NAME")
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
#End Region

#Region "Product Name Changed on 09-Sep-2005"
	Private Sub cmbProdName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProdName.SelectedIndexChanged
		Try
			cmbBatch.DataSource = Nothing
			cmbBatch.Items.Clear()
			If cmbProdName.SelectedIndex = -1 Then
				CmbProdCode.SelectedIndex = -1
			Else
				CmbProdCode.Text = CType(cmbProdName.DataSource, DataTable).Rows(cmbProdName.SelectedIndex).Item("PROD_CODE")
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
#End Region

#Region "Add SubRoutine Coding on 09-Sep-2005"
	''' <summary>
	''' Refuses to start when the user lacks add rights or the button is disabled; the Ctrl+A
	''' shortcut reaches this handler too.
	''' </summary>
	Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
		Try
			If mblnCanAdd = False Then
				Exit Sub
			ElseIf CmdAdd.Enabled = False Then
				Exit Sub
			End If

			If ValidateLastTransactDate() = False Then Exit Sub

			' Clears the form first, then marks the return "New", locks its number and date,
			' leaves only Save enabled, moves to the details tab and sets ADD mode before
			' SetdgrdDetails prepares the lines grid.
			CmdCancel.PerformClick()
			txtRgaNo.Text = "New"
			DtpRGADate.Value = gStrLoginDate
			DtpRefDate.Value = gStrLoginDate
			DtpLRDate.Value = gStrLoginDate
			DtpRGADate.Checked = True
			txtRgaNo.Enabled = False
			DtpRGADate.Enabled = False
			TxtRefNo.Focus()
			CmdAdd.Enabled = False
			CmdEdit.Enabled = False
			CmdDelete.Enabled = False
			CmdFind.Enabled = False
			CmdSave.Enabled = True
			sstabMain.SelectedTab = sstabDetails
			strMODE = "ADD"
			SetdgrdDetails()
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Asks the order service to check the login date against the last transaction date for this
	''' company, location and line of business; non-empty error text is shown with that date in the
	''' UI format. It returns True only when the service reports no error; any exception is rethrown as an
	''' ApplicationException carrying the form type and failing method name.
	''' </summary>
	Private Function ValidateLastTransactDate() As Boolean
		Dim objBOrder As New BusServices.bsOrderEntry
		Dim objUtil As New Utilities.Utilities
		Dim strErr As String
		Dim dtLastTrans As Date

		Try

			strErr = objBOrder.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtLastTrans, gStrLOBCode)
			If strErr <> "" Then
				MsgBox(strErr & "" & objUtil.DateInUIFormat(dtLastTrans), MsgBoxStyle.Information, "Error Message")
			End If
			ValidateLastTransactDate = (strErr = "")

			objBOrder = Nothing
			objUtil = Nothing
		Catch ex As Exception
			objBOrder = Nothing
			objUtil = Nothing
			Throw New ApplicationException(ex.Message & ControlChars.CrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Function

#End Region

#Region "Batch No Change on 09-Sep-2005"

	Private Sub txtBatch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatch.TextChanged
		TextToUpperCase(txtBatch)
	End Sub

#End Region

#Region "Batch Validated on 09-Sep-2005"
	Private Sub txtBatch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatch.Validated

	End Sub
#End Region
End Class

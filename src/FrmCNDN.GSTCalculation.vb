Imports Utilities.Utilities

Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

#Region "flex Grid Constants"
    Private Enum enFlxFind
        FirstColumn = 0
        DocId
        DocumentNumber
        CustomerName
        ReasonName
        Amount
		Approval_Status
		LastColumn
	End Enum
#End Region

    ''' <summary>
    ''' Loads the grid's current row into the detail fields. It filters the table's DefaultView by
    ''' the DOC_ID in column 0 of that row and reads the first match. It then switches to the
    ''' details tab.
    ''' </summary>
    Private Sub cmdFind_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.DoubleClick
		Dim dvTemp As DataView
		Dim dsTemp As New DataSet
		Dim dsInvoice As DataSet

		' DataSource is the DataSet bound in cmdViewData_Click, which sets it to Nothing when a
		' search finds no rows.
		Try
			dsTemp = CType(dgView.DataSource, DataSet)
			If dsTemp Is Nothing Then Exit Sub
			dsTemp.Tables(0).DefaultView.RowFilter = "DOC_ID = '" & dgView.Item(dgView.CurrentRowIndex, 0) & "'"
			dvTemp = dsTemp.Tables(0).DefaultView
			If dvTemp.Count > 0 Then
                txtDocNo.Text = dvTemp(0).Item("USER_DOC_NO")
                txtDocNo.Tag = dvTemp(0).Item("Doc_id")
                dtpDocDate.Value = CDate(dvTemp(0).Item("doc_date"))
                dtpDocDate.Checked = True
                txtRefNo.Text = IIf(IsDBNull(dvTemp(0).Item("ref_No")), "", dvTemp(0).Item("ref_no"))
                ' An unchecked picker is how a note with no reference date is shown.
                If IsDBNull(dvTemp(0).Item("ref_date")) Then
                    dtpRefDate.Checked = False
                Else
                    dtpRefDate.Value = IIf(IsDBNull(dvTemp(0).Item("ref_date")), gStrLoginDate, dvTemp(0).Item("ref_date"))
                    dtpRefDate.Checked = True
                End If
                cmbCustomer.Text = dvTemp(0).Item("acc_name")
				' For this reason ID the invoice box is left blank and no invoice lookup is made.
				If dvTemp(0).Item("Misc_Reason_ID") = "D000007" Then
                    cmbInvoice.Text = ""
                Else
                    ' Invoices are fetched for the note's customer (acc_Id), and the note's
                    ' MAIN_ID picks the one whose DOC_NO is shown. An empty list or no match
                    ' leaves the box blank.
                    dsInvoice = GetInvoiceDst(dvTemp(0).Item("acc_Id"))
                    If dsInvoice.Tables(0).Rows.Count > 0 Then
                        dsInvoice.Tables(0).DefaultView.RowFilter = "DOC_ID = '" & dvTemp(0).Item("MAIN_ID") & "'"
                        If dsInvoice.Tables(0).DefaultView.Count > 0 Then
                            cmbInvoice.Text = dsInvoice.Tables(0).DefaultView(0).Item("DOC_NO")
						Else
                            cmbInvoice.Text = ""
						End If
					Else
                        cmbInvoice.Text = ""
					End If
				End If

                cmbMiscReason.Text = dvTemp(0).Item("Misc_Reason_Name")

                ' The ".00" format always gives two decimals, so 1250.5 shows as "1250.50".
                txtAmount.Text = Format(dvTemp(0).Item("DOC_VALUE"), ".00")
				txtRemark.Text = IIf(IsDBNull(dvTemp(0).Item("Remarks")), "", dvTemp(0).Item("Remarks"))
				tbCNDN.SelectedTab = tbDetails
			End If
			dsInvoice = Nothing
			dsTemp = Nothing
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub


	Private Sub CmbCustCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCustCode.KeyDown
		' Delete clears both the text and the selection, so no earlier customer code stays
		' selected behind an empty box.
		If e.KeyCode = System.Windows.Forms.Keys.Delete Then
            CmbCustCode.Text = ""
            CmbCustCode.SelectedIndex = -1
		End If
	End Sub


	''' <summary>
	''' Keeps the name box in step with the code box by copying col2 of the selected code item into
	''' cmbCustomer. No selection clears the name and its selection.
	''' </summary>
	Private Sub CmbCustCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustCode.SelectedIndexChanged
		Try
            If CmbCustCode.SelectedItem IsNot Nothing Then
                cmbCustomer.Text = CmbCustCode.SelectedItem.col2
			Else
                cmbCustomer.Text = ""
                cmbCustomer.SelectedIndex = -1
			End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same validation as choosing a customer by name, so both entry paths end the same
    ''' way.
    ''' </summary>
    Private Sub CmbCustCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustCode.Validated
        cmbCustomer_Validated(sender, e)
    End Sub


    Private Sub dgView_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.CurrentCellChanged
        Dim oDGC As DataGridCell
        Dim strValue As String

        oDGC = dgView.CurrentCell
        ' Only column index 6 toggles: each move into one of its cells flips "Y" to "N". Any other
        ' value, including a null, becomes "Y".
        If oDGC.ColumnNumber = 6 Then
            oDGC = New DataGridCell
            oDGC.RowNumber = dgView.CurrentCell.RowNumber
            oDGC.ColumnNumber = dgView.CurrentCell.ColumnNumber

            If IsDBNull(dgView.Item(oDGC)) Then
                strValue = ""
            Else
                strValue = dgView.Item(oDGC)
            End If
            If strValue = "Y" Then
                dgView.Item(oDGC) = "N"
            Else
                dgView.Item(oDGC) = "Y"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Searches notes for the From–To date range and shows them in dgView and flxFind. Both date
    ''' pickers must be checked, otherwise a message is shown and focus goes to the missing one.
    ''' </summary>
    Private Sub cmdViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewData.Click
        Dim dsFindSND As DataSet
        Dim objsnd As BusServices.bsCDMiscelleanous
        Dim strWhereCls As String

        Try
            If mblnCanFind = False Or cmdFind.Enabled = False Then Exit Sub

            dsFindSND = New DataSet
            objsnd = New BusServices.bsCDMiscelleanous

            ' The flex grid is cut back to its header row before the search, so results from an
            ' earlier search never stay on screen.
            flxFind.Rows = 1
            Try
                objsnd = setProperties()
                strWhereCls = BuildString
                If dtpFrmdate.Checked = True Then
                    ' The BETWEEN clause is built in two halves. This line opens it with the From
                    ' date and the To date line closes it, so their order must stay. Dates are
                    ' written month first, as MM/dd/yyyy.
                    strWhereCls = strWhereCls & "  AND SndDocument.DOC_DATE BETWEEN '" & Format(dtpFrmdate.Value, "MM/dd/yyyy") & "'"
                Else
                    MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                    dtpFrmdate.Focus()
                    Exit Sub
                End If
                If dtpToDate.Checked = True Then
                    strWhereCls = strWhereCls & " AND '" & Format(dtpToDate.Value, "MM/dd/yyyy") & "'"
                Else
                    MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                    dtpToDate.Focus()
                    Exit Sub
                End If
                ' An empty document number becomes the wildcard "%", so every number matches. The
                ' trimmed text is used otherwise.
                dsFindSND = objsnd.OpenCNDN(IIf(gblnCN, "C", "D"), gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, gblnCNDNRequest, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", strWhereCls)
                If dsFindSND.Tables("OpenCD").Rows.Count > 0 Then
					' Adds an empty string "Print" column to every returned row before the table
					' is bound.
					dsFindSND.Tables(0).Columns.Add("Print", Type.GetType("System.String"))
                    mapDstToTable()
                    ' The same DataSet feeds both dgView and FlxSettingLoad, so the two views show
                    ' one result set.
                    ' DataSource first: under Mono it drops the DataMember that SetDataBinding sets.
                    dgView.DataSource = dsFindSND
                    dgView.SetDataBinding(dsFindSND, "OpenCD")
                    tbCNDN.SelectedTab = tbView
                    FlxSettingLoad(dsFindSND)
                Else
                    dgView.DataSource = Nothing
                    txtInformation.Text = "No record present"
                End If
            Catch ex As Exception
                txtInformation.Text = ex.Message
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            End Try

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
	''' <summary>
	''' Recomputes the tax split and the note total from txtBaseAmount and txtGSTPer. It runs
	''' whenever either box changes. Val reads only a leading number, so blank or non-numeric text
	''' counts as 0.
	''' </summary>
	Private Sub CalculateGST()

		Try
            ' With no customer selected, the total becomes 0 and the three tax boxes keep their
            ' old values.
            If cmbCustomer.SelectedItem IsNot Nothing Then
                If Val(txtGSTPer.Text) > 0 Then
                    ' A customer whose col4 is "O" takes the whole rate as IGST, for example base
                    ' 1000 at 18% gives IGST 180 and a total of 1180. Any other col4 splits the
                    ' rate in half for CGST and SGST, giving 90 and 90 for the same base, also
                    ' totalling 1180.
                    If cmbCustomer.SelectedItem.col4 = "O" Then
                        txtIGST.Text = Math.Round(Val(txtBaseAmount.Text) * (Val(txtGSTPer.Text) / 100), 2)
                        txtCGST.Text = 0
                        txtSGST.Text = 0
                    Else
                        txtIGST.Text = 0
                        ' The half rate is rounded to two places before use, with Math.Round's
                        ' default to-even rounding. A 0.25% rate gives halves of 0.12, not 0.125.
                        ' CGST and SGST use the same expression, so they are always equal.
                        txtCGST.Text = Math.Round(Val(txtBaseAmount.Text) * (Math.Round(Val(txtGSTPer.Text) / 2, 2) / 100), 2)
                        txtSGST.Text = Math.Round(Val(txtBaseAmount.Text) * (Math.Round(Val(txtGSTPer.Text) / 2, 2) / 100), 2)
                    End If
                    txtAmount.Text = Math.Round(Val(txtBaseAmount.Text) + Val(txtCGST.Text) + Val(txtSGST.Text) + Val(txtIGST.Text), 2)
                Else
                    txtCGST.Text = 0
                    txtSGST.Text = 0
                    txtIGST.Text = 0
                    txtAmount.Text = Val(txtBaseAmount.Text)
                End If
            Else
                txtAmount.Text = 0
            End If

		Catch ex As Exception
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

		End Try
	End Sub
	Private Sub txtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
    End Sub

    Private Sub txtGSTPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGSTPer.TextChanged
		Try
			CalculateGST()
		Catch ex As Exception
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

		End Try
    End Sub
	''' <summary>
	''' Builds the tax details saved with the note as a one-row "GSTDtls" table. When the product
	''' grid has rows, a copy of its table is added as well. A customer must be selected, because
	''' TAX_BASE reads its col4.
	''' </summary>
	Public Function AddGSTDataToDataset() As DataSet
		Dim dtTempGSTDtls As New DataTable
		Dim dsTempBase As New DataSet
		Try
			Dim DtColums As DataColumnCollection
			DtColums = dtTempGSTDtls.Columns
			DtColums.Add("TAX_BASE", Type.GetType("System.String"))
			DtColums.Add("AMOUNT", Type.GetType("System.Double"))
			DtColums.Add("TOTALAMOUNT", Type.GetType("System.Double"))
			DtColums.Add("CGST", Type.GetType("System.Double"))
			DtColums.Add("SGST", Type.GetType("System.Double"))
			DtColums.Add("IGST", Type.GetType("System.Double"))
			DtColums.Add("CGSTAMT", Type.GetType("System.Double"))
			DtColums.Add("SGSTAMT", Type.GetType("System.Double"))
			DtColums.Add("IGSTAMT", Type.GetType("System.Double"))
			DtColums.Add("RNDOFF", Type.GetType("System.Double"))
			DtColums.Add("HSNCODE", Type.GetType("System.String"))

			DtColums = Nothing
			Dim drTempRow As DataRow
			drTempRow = dtTempGSTDtls.NewRow
			' TAX_BASE holds the customer's col4 code, and the "O" test below fills the tax
			' columns by the same rule as CalculateGST.
			drTempRow("TAX_BASE") = cmbCustomer.SelectedItem.col4
			drTempRow("AMOUNT") = Val(txtBaseAmount.Text)
			drTempRow("TOTALAMOUNT") = Val(txtAmount.Text)
			Dim iRoundOff As Decimal
			' RNDOFF is the whole-number total minus the actual total, using to-even rounding. For
			' example, 1180.40 gives -0.40, 1180.60 gives 0.40 and 1180.50 gives -0.50.
			iRoundOff = CDec(Math.Round(Math.Round(Val(txtAmount.Text)) - Val(txtAmount.Text), 2))
			drTempRow("RNDOFF") = iRoundOff
			If drTempRow("TAX_BASE") = "O" Then
				drTempRow("CGST") = 0
				drTempRow("SGST") = 0
				drTempRow("IGST") = Val(txtGSTPer.Text)
				drTempRow("CGSTAMT") = 0
				drTempRow("SGSTAMT") = 0
				drTempRow("IGSTAMT") = Val(txtIGST.Text)
			Else
				' The rates stored here are exact halves, so 0.25 is saved as 0.125 while the
				' amounts used the rounded 0.12.
				drTempRow("CGST") = Val(txtGSTPer.Text) / 2
				drTempRow("SGST") = Val(txtGSTPer.Text) / 2
				drTempRow("IGST") = 0
				drTempRow("CGSTAMT") = Val(txtCGST.Text)
				drTempRow("SGSTAMT") = Val(txtSGST.Text)
				drTempRow("IGSTAMT") = 0
			End If
			drTempRow("HSNCODE") = txtHSNCode.Text

			dtTempGSTDtls.Rows.Add(drTempRow)
			dtTempGSTDtls.TableName = "GSTDtls"
			dsTempBase.Tables.Add(dtTempGSTDtls)

			Dim dtTmp As New DataTable

			' The grid's table belongs to the DataSet loaded in cmbInvoice_Validated, and a
			' DataTable can be in only one DataSet. Adding it directly would throw, so a copy is
			' added instead. The copy keeps the "DeliveryChallan" table name.
			If dgrdDCProductList.RowCount > 0 Then
				dtTmp = CType(dgrdDCProductList.DataSource, DataTable).Copy
				dsTempBase.Tables.Add(dtTmp)
			End If

			Return dsTempBase
		Catch ex As Exception
			' Rethrows with the form's type name and the failing method name added to the message,
			' so the caller sees where the error came from.
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Function
	Private Sub txtBaseAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaseAmount.TextChanged
		Try
			CalculateGST()
		Catch ex As Exception
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
	Private Sub txtHSNCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHSNCode.TextChanged
		' Upper-cases the HSN code as it is typed.
		TextToUpperCase(txtHSNCode)
	End Sub
	Private Sub txtGSTPer_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGSTPer.KeyPress
		Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtGSTPer.Text, 99999999, 2, False)
	End Sub
	''' <summary>
	''' When leaving the invoice box with both a customer and an invoice selected, loads the
	''' invoice's delivered products into dgrdDCProductList. The lookup is keyed by the invoice
	''' item's col2.
	''' </summary>
	Private Sub cmbInvoice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvoice.Validated
		Dim dsTmp As New DataSet
		Dim objUtilties As New Utilities.Utilities
		Dim objWS As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
		Dim str() As String
		Try
			If Not cmbCustomer.SelectedItem Is Nothing Then
				Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
				If Not cmbInvoice.SelectedItem Is Nothing Then
					dsTmp = objWS.GetDeliveryChallanProductList(cmbInvoice.SelectedItem.col2)
					dgrdDCProductList.DataSource = dsTmp.Tables("DeliveryChallan")
					If Not dsTmp Is Nothing Then
						If dsTmp.Tables("DeliveryChallan").Rows.Count > 0 Then
							' Column layout is applied only when rows came back. Turning off the
							' add-row stops a blank editable row appearing, and keeps RowCount
							' equal to the data rows checked in AddGSTDataToDataset.
							Call setgrid()
							dgrdDCProductList.AllowUserToAddRows = False
							dgrdDCProductList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
						End If
					End If
				End If
			End If

			' The cursor is reset on both the normal path and the error path.
			Me.Cursor = System.Windows.Forms.Cursors.Arrow
		Catch ex As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Arrow
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try

	End Sub
	''' <summary>
	''' Hides the ID columns and titles the visible ones. Only chk, RATE and VALUE stay editable.
	''' Each named column must exist in the loaded table, otherwise Columns(name) returns Nothing
	''' and the next member access throws.
	''' </summary>
	Private Sub setgrid()
		With dgrdDCProductList
			.Columns("DOC_ID").Visible = False
			.Columns("chk").HeaderText = "Select Invoice"
			.Columns("chk").ReadOnly = False
			.Columns("SEQ_ID").Visible = False
			.Columns("PROD_ID").Visible = False
			.Columns("PROD_NAME").HeaderText = "Product Name"
			.Columns("PROD_NAME").ReadOnly = True
			.Columns("BATCH_ID").HeaderText = "Batch"
			.Columns("BATCH_ID").ReadOnly = True
			.Columns("OUT_QTY").HeaderText = "Qty"
			.Columns("OUT_QTY").ReadOnly = True
			.Columns("RATE").HeaderText = "Rate"
			.Columns("RATE").ReadOnly = False
			.Columns("VALUE").HeaderText = "Value"
			.Columns("VALUE").ReadOnly = False
		End With
	End Sub
	Private Sub dgrdDCProductList_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdDCProductList.CellEndEdit
		Try
			Dim oSelRow As DataGridViewRow
			oSelRow = dgrdDCProductList.CurrentRow

			' Only a row whose CHK value equals "TRUE" is priced. Its VALUE becomes OUT_QTY times
			' Rate.
			If oSelRow.Cells("CHK").Value = "TRUE" Then
				oSelRow.Cells("value").Value = oSelRow.Cells("OUT_QTY").Value * oSelRow.Cells("Rate").Value
				' The row's earlier share of the base (kept in the row Tag) is taken out and its
				' new value put in, so repeated edits on one row count it once. The base
				' change reruns CalculateGST.
				txtBaseAmount.Text = Val(txtBaseAmount.Text) - Val(CStr(oSelRow.Tag)) + Val(oSelRow.Cells("value").Value)
				oSelRow.Tag = CStr(Val(oSelRow.Cells("value").Value))
				' Moves the user on to enter the GST rate and unlocks that box for entry.
				txtGSTPer.Focus()
				txtGSTPer.ReadOnly = False
			End If
			oSelRow = Nothing
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
	Private Sub cmbMiscReason_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMiscReason.Validated
		Try
			' Applies only to sub-transaction type "JI". For the two listed reason IDs it fills a
			' fixed HSN code, and any other reason leaves the HSN code as it is.
			If gstrSubTranType = "JI" Then
				If Not cmbMiscReason.Text = "" Then
					If cmbMiscReason.SelectedItem.col2 = "DU00999" Then
						txtHSNCode.Text = "998843"
					ElseIf cmbMiscReason.SelectedItem.col2 = "DU01000" Then
						txtHSNCode.Text = "998393"
					End If
					' With an invoice selected whose text is not "WDC", the base amount box is
					' locked. The base then changes only through the product grid edits in
					' dgrdDCProductList_CellEndEdit.
					If Not cmbInvoice.SelectedItem Is Nothing And Not cmbInvoice.Text = "WDC" Then
						txtBaseAmount.ReadOnly = True
						dgrdDCProductList.Focus()
					End If
				End If
			End If
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
End Class

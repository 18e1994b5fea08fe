Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports BusServices
Imports Utilities.StringManipulation
Partial Public Class FrmRGA
	Inherits System.Windows.Forms.Form
	'***************************************************************************************
	'Description  : This allows the user to open a new RGA and view/edit an existing RGA
	'***************************************************************************************
	Private Sub CmdProductHelp_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdProductHelp.Click
		' Only ADD mode opens the product help panel; in any other mode the click does nothing.
		Try
			If _StrMode = "ADD" Then
				' A non-empty grid cell counts as not Nothing. Its first five characters seed the
				' product search box. A cell shorter than five characters is used whole.
				If fgDet.TextMatrix(fgDet.Row, 2) <> Nothing Then
					TxtProd.Text = Mid(fgDet.TextMatrix(fgDet.Row, 2), 1, 5)
				End If
				TxtBatches.Text = ""
				' Setting Rows to 1 keeps only the header row, so results from an earlier search
				' are cleared before the panel is shown.
				GrdProdHelp.Rows = 1
				' The panel is placed 100 units right of and below the detail grid's top-left
				' corner so it sits over the grid.
				GrpProdHelp.Left = fgDet.Left + 100
				GrpProdHelp.Top = fgDet.Top + 100
				GrpProdHelp.Visible = True
				cmbAccName.Focus()
				cmbAccName.Visible = False
			End If
			
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
		
	End Sub
	Private Sub CmdClose_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdClose.Click
		GrpProdHelp.Visible = False
	End Sub
	
	''' <summary>
	''' Searches product batches from the help panel and fills GrdProdHelp through
	''' FillProdBatchDetails. Both the product and batch boxes must be filled first, or the search
	''' stops with a message.
	''' </summary>
	Private Sub CmdProdFind_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdProdFind.Click
		Dim objBsRga As bsRGA
		Dim objDsProdBatchDetails As DataSet
		Try
			'This is the calling function .........
			If Trim(TxtProd.Text) = "" Then
				MsgBox("Product Code is Empty", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If
			If Trim(TxtBatches.Text) = "" Then
				MsgBox("Batches is Empty", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If
			'Change the cursor state
			Me.Cursor = Cursors.AppStarting
			'create an instant of the business layer object
			objBsRga = New bsRGA
			objDsProdBatchDetails = New DataSet
			'get the Prodcode details
			objDsProdBatchDetails = objBsRga.GetProdBatchDetails((gStrCompCode), (gStrLocCode), (gStrLOBCode), "%", Trim(TxtProd.Text) & "%", Trim(TxtBatches.Text) & "%", IIf(DtpExpDt.Checked, DtpExpDt.Value.Month & "/" & DtpExpDt.Value.Day & "/" & DtpExpDt.Value.Year, ""))
			If Not IsNothing(objDsProdBatchDetails) Then
				'loads the data in the grid
				If objDsProdBatchDetails.Tables(0).Rows.Count > 0 Then
					FillProdBatchDetails(objDsProdBatchDetails)
				Else
					' When nothing matches, the grid is cut back to its header so no stale rows
					' remain.
					GrdProdHelp.Rows = 1
					MsgBox("No Data Available.", MsgBoxStyle.Information, "Message")
				End If
			Else
				MsgBox("Error In Retireving The Data For " & cmbAccName.SelectedItem.text & ".", MsgBoxStyle.Information, "Message")
			End If
			objDsProdBatchDetails = Nothing
			objBsRga = Nothing
			' The cursor is reset here on the success path, and in the Catch below when an
			' exception is raised.
			Me.Cursor = Cursors.Default
		Catch ex As Exception
			Me.Cursor = Cursors.Default
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
		
	End Sub
	''' <summary>
	''' Rebuilds GrdProdRatio from the first table of the data set, adding one row after the header
	''' per data row. Column 3 takes the product combo's selected COL1 for every row, not a value
	''' from the data.
	''' </summary>
	Private Sub FillProdRatioDetails(ByVal DsProdDetails As DataSet)
		Dim strArr() As String
		Try
			GrdProdRatio.Rows = 1
			For IntRows = 0 To DsProdDetails.Tables(0).Rows.Count - 1
				GrdProdRatio.Rows = GrdProdRatio.Rows + 1 : GrdProdRatio.Row = GrdProdRatio.Rows - 1
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 2) = DsProdDetails.Tables(0).Rows(IntRows).Item("Prod_code")
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 3) = CmbProd.SelectedItem.COL1
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 4) = DsProdDetails.Tables(0).Rows(IntRows).Item("Batch_id")
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 5) = DsProdDetails.Tables(0).Rows(IntRows).Item("OfferRatio")
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 6) = DsProdDetails.Tables(0).Rows(IntRows).Item("QtyFreeValue")
				GrdProdRatio.TextMatrix(GrdProdRatio.Row, 7) = DsProdDetails.Tables(0).Rows(IntRows).Item("Total")
			Next IntRows
		Catch ex As Exception
			txtInformation.Text = ex.Message
			ReDim strArr(4)
			strArr(0) = ex.Message
			strArr(1) = vbCrLf
			strArr(2) = TypeName(Me)
			strArr(3) = ":"
			strArr(4) = ex.TargetSite.Name
			' Rethrows with the message, a line break, the form's type name, a colon and the
			' failing method's name joined together. The calling click handler catches this and
			' shows it in a message box.
			Throw New ApplicationException(String.Concat(strArr))
		End Try
	End Sub
	''' <summary>
	''' Rebuilds GrdProdHelp the same way as FillProdRatioDetails, filling columns 1 to 3 from the
	''' product code, name and batch id fields.
	''' </summary>
	Private Sub FillProdBatchDetails(ByVal DsProdDetails As DataSet)
		Dim strArr() As String
		Try
			GrdProdHelp.Rows = 1
			For IntRows = 0 To DsProdDetails.Tables(0).Rows.Count - 1
				GrdProdHelp.Rows = GrdProdHelp.Rows + 1 : GrdProdHelp.Row = GrdProdHelp.Rows - 1
				GrdProdHelp.TextMatrix(GrdProdHelp.Row, 1) = DsProdDetails.Tables(0).Rows(IntRows).Item("Prod_code")
				GrdProdHelp.TextMatrix(GrdProdHelp.Row, 2) = DsProdDetails.Tables(0).Rows(IntRows).Item("Prod_Name")
				GrdProdHelp.TextMatrix(GrdProdHelp.Row, 3) = DsProdDetails.Tables(0).Rows(IntRows).Item("Batch_id")
			Next IntRows
		Catch ex As Exception
			txtInformation.Text = ex.Message
			ReDim strArr(4)
			strArr(0) = ex.Message
			strArr(1) = vbCrLf
			strArr(2) = TypeName(Me)
			strArr(3) = ":"
			strArr(4) = ex.TargetSite.Name
			Throw New ApplicationException(String.Concat(strArr))
		End Try
	End Sub
	
	Private Sub CmdCloseOffer_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdCloseOffer.Click
		GrpOfferRatio.Visible = False
		
	End Sub
	
	''' <summary>
	''' Looks up offer ratios for the selected customer and product and fills GrdProdRatio. Both
	''' combos must have a selection, or the lookup stops with a message.
	''' </summary>
	Private Sub CmdFindOffer_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdFindOffer.Click
		Dim objBsRga As bsRGA
		Dim objDsProdBatchDetails As DataSet
		Try
			'This is the calling function .........
			If CmbProd.SelectedItem Is Nothing Then
				MsgBox("Product is Empty", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If
			If CmbCust.SelectedItem Is Nothing Then
				MsgBox("Customer Name is Empty", MsgBoxStyle.Information, "Message")
				Exit Sub
			End If
			'Change the cursor state
			Me.Cursor = Cursors.AppStarting
			'create an instant of the business layer object
			objBsRga = New bsRGA
			objDsProdBatchDetails = New DataSet
			'get the Prodcode details
			objDsProdBatchDetails = objBsRga.GetProdOfferRatioDetails((gStrCompCode), (gStrLocCode), (gStrLOBCode), CmbCust.SelectedItem.col2, CmbProd.SelectedItem.col2)
			If Not IsNothing(objDsProdBatchDetails) Then
				'loads the data in the grid
				If objDsProdBatchDetails.Tables(0).Rows.Count > 0 Then
					FillProdRatioDetails(objDsProdBatchDetails)
				Else
					GrdProdRatio.Rows = 1
					MsgBox("No Data Available.", MsgBoxStyle.Information, "Message")
				End If
			Else
				MsgBox("Error In Retireving The Data For " & cmbAccName.SelectedItem.text & ".", MsgBoxStyle.Information, "Message")
			End If
			objDsProdBatchDetails = Nothing
			objBsRga = Nothing
			Me.Cursor = Cursors.Default
		Catch ex As Exception
			txtInformation.Text = ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
		
	End Sub
	
	Private Sub CmdOfferRatio_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdOfferRatio.Click
		' The ratio grid is cleared to its header each time the panel opens, so earlier lookups
		' never show.
		GrdProdRatio.Rows = 1
		GrpOfferRatio.Visible = True
		
	End Sub
	
	''' <summary>
	''' Works out the returned free quantity in proportion to the invoiced free quantity, then sets
	''' which fields are enabled and where focus goes. It always finishes with CalcluateValue unless
	''' an exception is raised.
	''' </summary>
	Private Sub TxtRetQty_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRetQty.Validated
		Dim dblRetQty As Double
		Dim strType As String
		Try

			' The document type comes from the selected invoice, or from detail grid column 7 when
			' no invoice is selected.
			If Not CmbInvoice.SelectedItem Is Nothing Then
				strType = UCase(CmbInvoice.SelectedItem.col1)
			Else
				strType = fgDet.TextMatrix(fgDet.Row, 7)
			End If


			If UCase(strType) <> "INV" Then
				' Val gives 0 for empty or non-numeric text, and 0 equals Nothing for a Double. So
				' this skips the calculation when the invoiced quantity is zero, which also avoids
				' dividing by it.
				If Val(TxtInvQty.Text) <> Nothing Then
					' For rows whose column 29 holds either of these two codes, free quantity is
					' recalculated only when gstrFreeQtyForExpiredDamageReturn is TRUE. Other rows
					' always go through the same formula in the Else branch.
					If (fgDet.TextMatrix(fgDet.Row, 29) = "R000005") Or fgDet.TextMatrix(fgDet.Row, 29) = "R000001" Then
						If UCase(gstrFreeQtyForExpiredDamageReturn) = "TRUE" Then
							' A decimal returned quantity is floored first: 25.7 becomes 25.
							If TxtRetQty.Text.Contains(".") Then
								dblRetQty = Math.Floor(Val(TxtRetQty.Text))
							Else
								dblRetQty = Val(TxtRetQty.Text)
							End If
							' Free = invoiced free × returned ÷ invoiced. With 10 free on 100
							' invoiced and 25 returned, this gives 2.5. Decimal mode keeps 2.5,
							' low-round mode gives 2, and the default Math.Round gives 2 because
							' it rounds halves to the even number.
							If gstrAllowDecimalInQty = "TRUE" Then
								TxtRetFree.Text = CStr(Math.Round((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text), 2))
							ElseIf gstrFreeQtyLowRound = "TRUE" Then
								TxtRetFree.Text = CStr(Math.Floor((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text)))
							Else
								TxtRetFree.Text = CStr(Math.Round((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text)))
							End If
						End If
					Else
						If TxtRetQty.Text.Contains(".") Then
							dblRetQty = Math.Floor(Val(TxtRetQty.Text))
						Else
							dblRetQty = Val(TxtRetQty.Text)
						End If
						If gstrAllowDecimalInQty = "TRUE" Then
							TxtRetFree.Text = CStr(Math.Round((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text), 2))
						ElseIf gstrFreeQtyLowRound = "TRUE" Then
							TxtRetFree.Text = CStr(Math.Floor((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text)))
						Else
							TxtRetFree.Text = CStr(Math.Round((Val(TxtInvFree.Text) * Val(dblRetQty)) / Val(TxtInvQty.Text)))
						End If
					End If
				End If

			End If


			' This block runs only when an invoice is selected and the reason-type combo setting
			' is TRUE.
			If Not CmbInvoice.SelectedItem Is Nothing Then
				If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
					' A reason type of Y on an INV document opens the free quantity, tax and price
					' fields for manual entry.
					If cmbReasonType.SelectedValue = "Y" And UCase(CmbInvoice.SelectedItem.col1) = "INV" Then
						TxtRetFree.Enabled = True
						TxtTax.Enabled = True
						TxtPrice.Enabled = True
					Else

						' For a non-INV document, cash discount is locked, and focus goes to price
						' or reason depending on RateEditableForRGAWithInvRef.
						If UCase(CmbInvoice.SelectedItem.col1) <> "INV" Then
							txtCashdisc.Enabled = False
							If UCase(RateEditableForRGAWithInvRef) = "TRUE" Then
								TxtPrice.Focus()
							Else
								CmbReason.Focus()
							End If
						Else
						End If
					End If
				End If
			End If

			CalcluateValue()


		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

		End Try

	End Sub
	''' <summary>
	''' Puts the loaded RGA into edit mode after a chain of checks; each failed check shows a
	''' message and leaves the form unchanged. When the status is N, none of the checks run and
	''' nothing happens.
	''' </summary>
	Private Sub CmdEdit_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CmdEdit.Click
		Try
			Dim objBsRGA As bsRGA
			Dim iLoopCounter As Integer
			Dim iInnerLoopCounter As Integer
			objBsRGA = New bsRGA
			If Trim(TxtStatus.Text) <> "N" Then
				If blnRGARequest Then
					' For a request, a value in column 13 of the selected list row blocks editing.
					If flxList.TextMatrix(flxList.Row, 13) <> "" Then
						MsgBox("This RGA Request can't be Edited as RGA is already generated against this Request", MsgBoxStyle.Information, "Message")
						Exit Sub
					End If
				End If
				If Not blnRGARequest Then
					' Compares every pair of detail rows from row 1, skipping the header. Two rows
					' that match on columns 1, 5, 11 and 30 block the edit. The pairwise scan
					' grows with the square of the row count.
					For iLoopCounter = 1 To fgDet.Rows - 1
						For iInnerLoopCounter = iLoopCounter + 1 To fgDet.Rows - 1
							If fgDet.TextMatrix(iLoopCounter, 1) = fgDet.TextMatrix(iInnerLoopCounter, 1) And fgDet.TextMatrix(iLoopCounter, 5) = fgDet.TextMatrix(iInnerLoopCounter, 5) And fgDet.TextMatrix(iLoopCounter, 11) = fgDet.TextMatrix(iInnerLoopCounter, 11) And fgDet.TextMatrix(iLoopCounter, 30) = fgDet.TextMatrix(iInnerLoopCounter, 30) Then
								MsgBox("RGA Contains Multiple Invoice Returns For Same Product and Batch,hence Can't Edit this RGA" & vbCrLf & "Product : " & fgDet.TextMatrix(iLoopCounter, 3) & " AND Batch : " & fgDet.TextMatrix(iLoopCounter, 5), MsgBoxStyle.Information, "Message")
								Exit Sub
							End If
						Next iInnerLoopCounter
					Next iLoopCounter
				End If
				'If this RGA is converted to Credit Note
				If objBsRGA.IsRGAConverted(txtRgaNo.Tag) Then
					MsgBox("This RGA is already converted to Credit Note / RGA FRC... So Can't Edit", MsgBoxStyle.Critical, "Message")
					Exit Sub
				End If
				' A previous-month RGA is blocked unless it is a request. The approval check is an
				' ElseIf, so it applies only to current-month RGAs, and only when the approval
				' reasons parameter was found and lblApproval's Tag is Y.
				If objBsRGA.IsPreviousMonthRGA(gStrCompCode, gStrLocCode, gStrLOBCode, txtRgaNo.Tag) Then
					If Not blnRGARequest Then
						MsgBox("This RGA can't be Edited because month is alreday closed ", MsgBoxStyle.Critical, "Message")
						Exit Sub
					End If
				ElseIf gstrReasonsForRGAApproval <> "Parameter Not Found" And lblApproval.Tag = "Y" Then
					MsgBox("RGA Already Approved...So can't Edit", MsgBoxStyle.Critical, "Message")
					Exit Sub
				End If
				'********************************************
				_StrMode = "EDIT"
				fgDet.Enabled = True
				CmdEdit.Enabled = False
				cmdCreditNote.Enabled = False
				CmdSave.Enabled = True
				blnIsInEnterCell = True ' To enable the Entercell  in grdButton_press event
				VerticallyAlignAllControlsonGrid()
				HorizontallyAlignAllControlsOnGrid()

				Set_ControlVisible(True)

				txtRemarks.Enabled = True
				' All the entry controls are hidden first. Only the request branch below makes
				' them visible again, with either the batch combo or the batch text box depending
				' on gblnIsBatchComboVisible.
				txtRgaValue.Enabled = False
				CmdView.Visible = False
				CmbInvoice.Visible = False
				CmbReason.Visible = False 
				CmbProduct.Visible = False
				txtBatchNumber.Visible = False
				TxtValue.Visible = False
				cmbBatchNo.Visible = False
				If blnRGARequest Then
					CmdView.Visible = True
					CmbInvoice.Visible = True
					CmbReason.Visible = True
					CmbProduct.Visible = True
					If UCase(gblnIsBatchComboVisible) = "TRUE" Then
						cmbBatchNo.Visible = True
					Else
						txtBatchNumber.Visible = True
					End If

					TxtValue.Visible = True
					CmbReason.Visible = True
					GrpMain.Enabled = True
					CmbCustCode.Enabled = False
					CmbCustName.Enabled = False
					DtpLRDate.Enabled = False
					txtLRNo.Enabled = False
					If AttachScanDocForRGA = "TRUE" Then
						cmdAttachScanDoc.Visible = True
					End If

				End If
				' This runs last, so when tax editing is allowed it hides these controls even
				' after the request branch has shown them.
				If UCase(gstrAllowToEditTaxInRGA) = "TRUE" And _StrMode = "EDIT" Then
					CmbProduct.Visible = False
					CmbInvoice.Visible = False
					CmdView.Visible = False
					cmdBatch.Visible = False
                    CmbReason.Visible = False
					txtBatchNumber.Visible = False
				End If
			End If
		Catch ex As Exception
			txtInformation.Text = "ERROR : " & ex.Message
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try
	End Sub
	
End Class

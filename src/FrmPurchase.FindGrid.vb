Option Strict Off
Option Explicit On

Imports BusServices.bsPurchaseGrn
Partial Public Class FrmPurchase
	Inherits System.Windows.Forms.Form
	
	'DataGrid-------------------------------------------------------------
	
	'MODULE LEVEL VARIABLE
	
	Sub SetColWidth()
		grdFind.set_ColWidth(0, 500)
		grdFind.set_ColWidth(2, 0)
		grdFind.set_ColWidth(4, 1200)
		grdFind.set_ColWidth(1, 5000)
		grdFind.set_ColWidth(3, 1200)
		grdFind.set_ColWidth(7, 1700)
		grdFind.set_ColWidth(6, 1500)
		grdFind.set_ColWidth(5, 1200)
		grdFind.set_ColWidth(8, 800)
	End Sub
	
	Sub SetColHeader()
		With grdFind
			.set_TextMatrix(0, 2, "Document ID.")
			.set_TextMatrix(0, 3, "GRN NO.")
			.set_TextMatrix(0, 4, "GRN Date")
			.set_TextMatrix(0, 5, "STN NO.")
			.set_TextMatrix(0, 6, "STN Date")
			.set_TextMatrix(0, 1, "Source")
			.set_TextMatrix(0, 7, "GRN Value")
			.set_TextMatrix(0, 8, "Print")
		End With
	End Sub
	
	Sub setColAlignment()
		grdFind.set_ColAlignment(2, 1)
		grdFind.set_ColAlignment(4, 1)
		grdFind.set_ColAlignment(1, 1)
		grdFind.set_ColAlignment(3, 1)
		grdFind.set_ColAlignment(7, 7)
		grdFind.set_ColAlignment(6, 1)
		grdFind.set_ColAlignment(5, 1)
		grdFind.set_ColAlignment(8, 3)
	End Sub
	
	Sub FillFindGrid(ByVal dstOpenGrn As DataSet)
		
		'This sub find Rows filling Grid
		
		Dim StrDoc_Value As String
		' Setting Rows to 1 drops every data row but keeps the header, and setting it to 2 then
		' adds one empty row for the first record.
		grdFind.Rows = 1
		grdFind.Rows = 2
		Try
			Dim dr As DataRow
			For	Each dr In dstOpenGrn.Tables("OpenGrn").Rows

				grdFind.set_TextMatrix(grdFind.Row, 1, dr("Acc_Name"))
				If dr("Doc_ID") = "ELDPWH01ELDPINSTSTJ0501528" Then
					StrDoc_Value = Format(Val(dr("DOC_VALUE")), ".00")
				End If
				grdFind.set_TextMatrix(grdFind.Row, 2, dr("Doc_ID"))
				grdFind.set_TextMatrix(grdFind.Row, 4, dr("Doc_Date"))
				grdFind.set_TextMatrix(grdFind.Row, 3, dr("Doc_No"))
				grdFind.set_TextMatrix(grdFind.Row, 7, Format(Val(dr("DOC_VALUE")), ".00"))
				grdFind.set_TextMatrix(grdFind.Row, 5, dr("REF_NO"))
				grdFind.set_TextMatrix(grdFind.Row, 6, dr("REF_DATE"))
				' After each record a new row is added and made current, so the grid always ends
				' with one blank row; for example, three records give Rows = 5.
				grdFind.Rows = grdFind.Rows + 1
				grdFind.Row = grdFind.Rows - 1
			Next 	
			
		Catch Ex As Exception
			' Wraps the error with the form's type name and the failing method's name, for the
			' caller to report.
			Throw New ApplicationException(Ex.Message & vbNewLine & TypeName(Me) & ":" & Ex.TargetSite.Name)
		End Try
		
	End Sub
	
	Private Sub grdFind_ClickEvent(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdFind.ClickEvent
		Try
			If grdFind.Rows <= 1 Then Exit Sub
			If grdFind.Col = 8 Then
				' FillFindGrid never fills column 8, so a blank flag becomes Y on the first click
				' and N on the second.
				If grdFind.get_TextMatrix(grdFind.Row, 8) = "Y" Then
					grdFind.set_TextMatrix(grdFind.Row, 8, "N")
				Else
					grdFind.set_TextMatrix(grdFind.Row, 8, "Y")
				End If
			End If
		Catch Ex As Exception
			MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
		End Try
	End Sub
	
	Private Sub grdFind_DblClick(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdFind.DblClick
		Dim StrDocNo As String
		Dim StrGrnNo As String
		Dim dstStockLedger As DataSet
		Dim lvwRowNo As Integer
		
		Try
			
			' Column 2 of the selected row gives the hidden document ID, which keys both the
			' ledger lookup and the header filter below.
			lvwRowNo = grdFind.RowSel
			
			mblnAddFlag = False
			StrDocNo = grdFind.get_TextMatrix(lvwRowNo, 2)
			StrGrnNo = grdFind.get_TextMatrix(lvwRowNo, 3)
			txtGrnNo.Tag = grdFind.get_TextMatrix(lvwRowNo, 2)
			dstStockLedger = New DataSet
			Dim objPG As New BusServices.bsPurchaseGrn

			If StrDocNo <> "" Then
				dstStockLedger = objPG.OpenStockLedger(gDocType, gStrLocCode, gStrCompCode, StrDocNo)
				If dstStockLedger.Tables("StockLedger").Rows.Count > 0 Then
					FillDetailsGrid((dstStockLedger), "StockLedger")
				End If

				'Filling Open GRN Value
				If dstOpenGrn.Tables("OpenGrn").Rows.Count > 0 Then
					tbGrn.SelectedTab = tbDetails
					' The filter stays on the default view afterwards; if no row matches,
					' DefaultView(0) throws and the error box is shown.
					dstOpenGrn.Tables("OpenGrn").DefaultView.RowFilter = "DOC_ID = '" & StrDocNo & "'"
					Dim drDataRow As DataRow
					drDataRow = dstOpenGrn.Tables("OpenGrn").DefaultView(0).Row
					FillHeaderDetails(drDataRow)
					GridControls(False)
					cmdTaxDetails.Enabled = True
					If dstStockLedger.Tables("TaxDetails").Rows.Count > 0 Then
						' Copies the whole ledger set, stock lines included, so the tax details
						' stay available after the local reference is cleared below.
						dstTaxDetails = dstStockLedger.Copy
					End If
				End If
			End If
			
			dstStockLedger = Nothing
			objPG = Nothing
			
		Catch Ex As Exception
			MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
		End Try
	End Sub
End Class

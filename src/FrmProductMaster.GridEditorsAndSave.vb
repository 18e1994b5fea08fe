Option Strict Off
Option Explicit On
Imports BusServices
Imports Utilities

Partial Public Class FrmProductMaster
	Inherits System.Windows.Forms.Form

    ' Local Scalars
    '-------------------------
	''' <summary>
	''' Puts the form into data-entry state: it disables navigation buttons and makes the product
	''' fields editable. With bEdit False it also clears the form for a new product; with bEdit True
	''' it keeps the loaded values.
	''' </summary>
	Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
		Dim bCanSave As Boolean

        Try
            bCanSave = True

            cmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            ' bCanSave is set to True just above, so the Save button's state follows mblnCanSave
            ' alone.
            CmdSave.Enabled = bCanSave And mblnCanSave
            cmdFind.Enabled = False

            tabProduct.SelectedIndex = 0

            txtProductID.ReadOnly = True
            txtProductID.BackColor = System.Drawing.Color.White
            txtprod_name.ReadOnly = False
            txtprod_short_name.ReadOnly = False
            txtprod_short_name.BackColor = System.Drawing.Color.White
            txtuom.ReadOnly = False
            cmbProdIdentity.Enabled = True
            ChkIsActive.Enabled = True
            txtShipperName.ReadOnly = False
            txtshipper_units.ReadOnly = False
            tabProduct.SelectedIndex = 0

            If bEdit = False Then
                ClearForm()
            End If
            ' Cuts the product list grid down to a single row, dropping any listed products while
            ' entry is in progress.
            flxProductList.Rows = 1

        Catch ex As Exception
            ' Rethrows with the original message, then this form's type name and the failing
            ' method's name, so callers see where the error started.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
	'UPGRADE_WARNING: Event flxProductAttributes.EnterCell may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub flxProductAttributes_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxProductAttributes.EnterCell
        Try

            ' Outside add or edit mode, entering a cell leaves the overlay combos alone and
            ' nothing gets focus.
            If mblnAddFlag Or mblnEditFlag Then
                ' On the nested EnterCell raised by SetControl moving Row and Col, the flag is
                ' False, so the overlay is not placed a second time.
                If blnIsInEnterCell Then
                    GridControls(True)
                    SetGridControl(sender.row, flxProductAttributes)
                    AssignGridValue(sender)
                End If
                ' Focus moves to the attribute combo on every entered cell in edit mode, including
                ' the nested call.
                cmbProductAttributes.Focus()
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
	''' <summary>
	''' Chooses the overlay controls from the grid's Name string. Attributes use column 4; details
	''' use columns 3 to 6 for product, batch, quantity and free quantity. A grid with any other
	''' name gets no overlay.
	''' </summary>
	Public Sub SetGridControl(ByVal iRow As Integer, ByVal fgr As Object)

		Try

			If blnIsInEnterCell Then
				blnIsInEnterCell = False
				If fgr.name = "flxProductAttributes" Then
					SetControl(cmbProductAttributes, iRow, 4, flxProductAttributes)
				End If
				If fgr.name = "FlxProductDetails" Then
					SetControl(cmbProdName, iRow, 3, FlxProductDetails)
					SetControl(cmbBatch, iRow, 4, FlxProductDetails)
					SetControl(txtQty, iRow, 5, FlxProductDetails)
					SetControl(txtFreeQty, iRow, 6, FlxProductDetails)
				End If
				' Restores the guard after all SetControl calls. Each SetControl call also clears
				' it, so without this line later EnterCell events would never place controls.
				blnIsInEnterCell = True
			End If
			Exit Sub
		Catch ex As Exception
			blnIsInEnterCell = True
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Sub
	''' <summary>
	''' Copies the current row's cells into the overlay controls so they show what the grid holds.
	''' </summary>
	Public Sub AssignGridValue(ByVal sender As Object)
		Try
			If sender.name = "flxProductAttributes" Then
				If sender.TextMatrix(sender.Row, flxProductAttributesConst.AnalysisName) <> "" Then
					' FindString picks the first item, in list order, whose text starts with the
					' cell text. If none match it returns -1, which leaves nothing selected.
					cmbProductAttributes.SelectedIndex = cmbProductAttributes.FindString(sender.TextMatrix(sender.Row, flxProductAttributesConst.AnalysisName))
				Else
					cmbProductAttributes.SelectedIndex = -1
				End If

			ElseIf sender.name = "FlxProductDetails" Then
				If sender.TextMatrix(sender.Row, FgrProdDetails.Prod_Name) <> "" Then
					cmbProdName.SelectedIndex = cmbProdName.FindString(sender.TextMatrix(sender.Row, FgrProdDetails.Prod_Name))
				Else
					cmbProdName.SelectedIndex = -1
				End If
				If sender.TextMatrix(sender.Row, FgrProdDetails.Batch_ID) <> "" Then
					cmbBatch.SelectedIndex = cmbBatch.FindString(sender.TextMatrix(sender.Row, FgrProdDetails.Batch_ID))
				Else
					cmbBatch.SelectedIndex = -1
				End If
				' Quantity text boxes take the cell text as is, empty or not; there is no lookup
				' here.
				txtQty.Text = sender.TextMatrix(sender.row, FgrProdDetails.QTY)
				txtFreeQty.Text = sender.TextMatrix(sender.row, FgrProdDetails.FREEQTY)
			End If
		Catch ex As Exception
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Sub
	''' <summary>
	''' Moves a control over cell (iRow, iCol) of the given grid. For the attribute grid it first
	''' reloads the attribute combo. Control and grid are late bound, so any object with these
	''' properties is accepted.
	''' </summary>
	Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
		Dim dtData As New DataSet
		Dim bsproduct As New bsProduct
		Dim Utility As New Utilities.Utilities
		Dim TempArr(2) As String
		Dim Fields() As String

		Try
			If flx.name = "flxProductAttributes" Then
				' Loads the analysis values for the attribute ID held in column 2 of the grid's
				' current row. The combo list is rebuilt on every cell entry.
				dtData = bsproduct.OpenProductAnalysis(flxProductAttributes.TextMatrix(flxProductAttributes.Row, 2))
				If dtData.Tables(0).DefaultView.Count > 0 Then
					cmbProductAttributes.Items.Clear()
					' Field order for the combo items. The Validating handler writes the selected
					' item's col2 into the AnalysisID column.
					TempArr(0) = "Prod_Anal_Name"
					TempArr(1) = "Prod_Anal_ID"
					TempArr(2) = "Prod_Attb_ID"
                    Fields = TempArr
                    Utility.Fill_IBISCombo(cmbProductAttributes, dtData.Tables(0), Fields)
				Else
					cmbProductAttributes.Items.Clear()
				End If
			End If
			' Setting Row and Col below raises EnterCell; with the guard cleared, that nested
			' event does not reposition controls.
			blnIsInEnterCell = False
			flx.Row = iRow
			flx.Col = iCol
			' Cell offsets are integer-divided by 15 and added to the grid's own position. For
			' example, a grid at top 40 with CellTop 300 puts the control at 40 + 20 = 60.
			Control.Top = (flx.top + (flx.CellTop \ 15))
			Control.Left = (flx.left + (flx.CellLeft \ 15))
			Control.Width = flx.CellWidth \ 15
			Control.Height = flx.CellHeight \ 15
			dtData = Nothing
			bsproduct = Nothing
			Utility = Nothing
			Exit Sub
		Catch ex As Exception
			dtData = Nothing
			bsproduct = Nothing
			Utility = Nothing
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Sub
	''' <summary>
	''' When the attribute combo loses focus, writes the chosen analysis name and ID into the
	''' current grid row.
	''' </summary>
	Private Sub cmbProductAttributes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbProductAttributes.Validating
		Try
			' Text typed without picking an item leaves SelectedItem Nothing, so the grid cells
			' are not changed.
			If (cmbProductAttributes.SelectedItem IsNot Nothing) Then
				If mblnAddFlag Or mblnEditFlag Then
					flxProductAttributes.TextMatrix(flxProductAttributes.Row, flxProductAttributesConst.AnalysisName) = Trim(cmbProductAttributes.Text)
					flxProductAttributes.TextMatrix(flxProductAttributes.Row, flxProductAttributesConst.AnalysisID) = Trim(cmbProductAttributes.SelectedItem.col2)
				End If
			End If
			Exit Sub
		Catch ex As Exception
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Sub
    ''' <summary>
    ''' Save asks Yes, No or Cancel. Cancel and a failed validation keep the form in edit mode. No,
    ''' or a completed Yes, leaves add and edit mode.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim dtSave As New DataSet
        Dim dtUpdate As New DataSet
        Dim Funcreturn As String
        Dim ans As MsgBoxResult

        ' A disabled Save button or a clear mblnCanSave makes the handler a no-op.
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        Try
            ans = MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")

            Select Case ans
                ' No does nothing here; it falls through to the reset below, discarding the
                ' pending entry.
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    ' Cancel moves formState from 1 to 2 and returns before the flags are reset.
                    If formState = 1 Then
                        formState = 2
                    End If
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateForm() Then
                        If formState = 1 Then
                            formState = 2
                        End If
                        Exit Sub
                    End If
                    ' Both datasets are new and empty, so GetDataset builds the same tables
                    ' whichever one is passed.
                    If mblnAddFlag Then
                        Funcreturn = Me.GetDataset(dtSave)
                    Else
                        Funcreturn = Me.GetDataset(dtUpdate)
                    End If
                    ' A result whose first three characters are "ERR" is shown as a critical
                    ' message; anything else is shown as information and returns to the first tab.
                    If Mid(Funcreturn, 1, 3) = "ERR" Then
                        MsgBox(Funcreturn, MsgBoxStyle.Critical, "Message")
                        Exit Sub
                    Else
                        MsgBox(Funcreturn, MsgBoxStyle.Information, "Message")
                        tabProduct.SelectedIndex = 0
                    End If


            End Select
            ' Reached after No or after a Yes whose save succeeded. Clearing both flags makes
            ' the grid handlers inactive before BrowseState runs.
            mblnAddFlag = False
            mblnEditFlag = False
            BrowseState()
            If txtprod_name.Visible And txtprod_name.Enabled Then txtprod_name.Focus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        dtSave = Nothing
        dtUpdate = Nothing
    End Sub


    ''' <summary>
    ''' Adds three empty tables to the caller's DataSet and returns AddRowtoDataTable's result
    ''' string. DataSet is a reference type, so the added tables are visible to the caller. Calling
    ''' this twice on the same DataSet would fail, because table names must be unique.
    ''' </summary>
    Public Function GetDataset(ByVal dstinsert As DataSet) As String

        Dim tblProduct As DataTable
		Dim tblProductDetails As DataTable
		Dim tblCombiProducts As DataTable
		Try

			' Declare the dataset definitionn here
			'**************************************

			' Declare the dataset structure here for product table
			' Add new table to dataset
			tblProduct = New DataTable()
			' Product table columns are all strings except SO_UNITS. The column names are the keys
			' used later when rows are filled.
			With tblProduct.Columns
				.Add("PROD_ID", System.Type.GetType("System.String"))
				.Add("PROD_CODE", System.Type.GetType("System.String"))
				.Add("PROD_NAME", System.Type.GetType("System.String"))
				.Add("PROD_SHORT_NAME", System.Type.GetType("System.String"))
				.Add("COMPOSITE", System.Type.GetType("System.String"))
				.Add("BATCH_ITEM", System.Type.GetType("System.String"))
				.Add("SCHEDULED", System.Type.GetType("System.String"))
				.Add("UCP", System.Type.GetType("System.String"))
				.Add("PROD_EXP_MONTH", System.Type.GetType("System.String"))
				.Add("PROD_IDENTITY", System.Type.GetType("System.String"))
				.Add("UOM", System.Type.GetType("System.String"))
				.Add("BATCH_MASK", System.Type.GetType("System.String"))
				.Add("SO_UOM", System.Type.GetType("System.String"))
                ' SO_UNITS is the only numeric column, so a value put in it must convert to
                ' Double.
                .Add("SO_UNITS", System.Type.GetType("System.Double"))
				.Add("GRA_UOM", System.Type.GetType("System.String"))
				.Add("GRA_UNITS", System.Type.GetType("System.String"))
				.Add("WEIGHT", System.Type.GetType("System.String"))
				.Add("VOLUME", System.Type.GetType("System.String"))
				.Add("PROD_NEAR_EXP_MONTH", System.Type.GetType("System.String"))
				.Add("SHIPPER_ID", System.Type.GetType("System.String"))
				.Add("SHIPPER_UNITS", System.Type.GetType("System.String"))
				.Add("RgaUOM", System.Type.GetType("System.String"))
				.Add("RgaUnits", System.Type.GetType("System.String"))
				.Add("ISACTIVE", System.Type.GetType("System.String"))
				.Add("PACKS_PER_CARTON", System.Type.GetType("System.String"))
				.Add("CARTON_PER_SHIPPER", System.Type.GetType("System.String"))
				.Add("STCK_MARGIN", System.Type.GetType("System.String"))
				.Add("COMBIPACK", System.Type.GetType("System.String"))
				.Add("LICENSE", System.Type.GetType("System.String"))
                .Add("HSNCode", System.Type.GetType("System.String"))
                .Add("RETAIL_CONV_FACTOR", System.Type.GetType("System.String"))

			End With
			' The table names Product, ProductDetails and CombiProducts are how these tables are
			' looked up once in the DataSet.
			tblProduct.TableName = "Product"
			dstinsert.Tables.Add(tblProduct)

			'' Declare the dataset structure here for  ProductDetails
			tblProductDetails = New DataTable()
			With tblProductDetails.Columns
				' One row per attribute pick, linking a product to an analysis value and its
				' attribute.
				.Add("Prod_Id", System.Type.GetType("System.String"))
				.Add("Prod_Anal_ID", System.Type.GetType("System.String"))
				.Add("PROD_ATTB_ID", System.Type.GetType("System.String"))
			End With
			tblProductDetails.TableName = "ProductDetails"
			dstinsert.Tables.Add(tblProductDetails)

			' Declare the dataset structure here for CombiProducts
			tblCombiProducts = New DataTable()
			With tblCombiProducts.Columns
				' One row per combination-pack item, giving the component product, quantity, batch
				' and free quantity.
				.Add("PROD_ID", System.Type.GetType("System.String"))
				.Add("COMBI_PROD_ID", System.Type.GetType("System.String"))
				.Add("QTY", System.Type.GetType("System.String"))
				.Add("BATCH_ID", System.Type.GetType("System.String"))
				.Add("FREE_QTY", System.Type.GetType("System.String"))
			End With
			tblCombiProducts.TableName = "CombiProducts"
			dstinsert.Tables.Add(tblCombiProducts)

			' Return the string value
			Return AddRowtoDataTable((dstinsert))
		Catch ex As Exception
			' Errors from building the tables or from AddRowtoDataTable reach CmdSave_Click as an
			' ApplicationException, which shows them in a message box.
			Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
		End Try
	End Function
End Class

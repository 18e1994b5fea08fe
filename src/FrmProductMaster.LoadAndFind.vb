Option Strict Off
Option Explicit On

Imports BusServices
Imports Utilities
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Public Class FrmProductMaster
	Inherits System.Windows.Forms.Form
	#Region "Global Variables"
	#End Region

	''' <summary>
	''' Closing the form calls EnableMenus with this form, whatever the reason for closing.
	''' </summary>
	Private Sub FrmProductMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		EnableMenus(Me)

	End Sub

	''' <summary>
	''' The order of steps matters: rights and site parameters come first, then the tabs, grids and
	''' identity combo are set up, and CmdCancel_Click runs last to bring every control to its
	''' starting state.
	''' </summary>
	Private Sub FrmProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'------------------------------------------------------------------------------------
		'	Purpose	:   This Sub is the entry point for frmProducts. Form level variable,
		'               Combos are filled and positioning of controls on Flex Products Held etc. 
		'	called by	: STANDARD, when the form is loaded.
		'	Calls	    : CmdCancel_Click, FillProductType
		'	Date	    : 28-JUl-2008	
		'	Modified	:  
		'------------------------------------------------------------------------------------
		Dim objMisc As New BusServices.bsMiscelleanous
		Try
			' For  Rights
			SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

			' Each value comes from IbisParameters.xml under the gstrFilePath_IbisParameter folder
			' and is scoped to the current company, LOB and location.
			gstrMasterAsPerSYTENIA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMasterAsPerSYTENIA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
			gstrProductNameEditable = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrProductNameEditable", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

			' Clearing and re-adding the pages fixes their order, with the detail page at index 0
			' and the list page at index 1. cmdFind_Click selects tabs by these indices.
			tabProduct.TabPages.Clear()
			tabProduct.TabPages.Add(TabDetail)
			tabProduct.TabPages.Add(TabList)

			tabProduct.Refresh()
			tabProduct.TabPages(0).Focus()

			MainFgColName()
			GridControls(False)
			' To set the non editing grid controls 
			ProductDetailsGridControl(False)
			' The identity combo is filled before the reset, so its four entries are available.
			' PrepareSQL matches on their exact text.
			FillProductType()

			''Sets Editing controls in Flex_Grid_Composite to the Alignment of Respective Flex_Grid positions
			VerticallyAlignAllControlsonGrid()

			Dim lbl(4) As Label

			' The cancel handler is reused with the load event's own arguments, so the form opens
			' in the same state a cancel would leave it in.
			CmdCancel_Click(sender, e)
			objMisc = Nothing

		Catch ex As Exception
			objMisc = Nothing
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
		End Try

	End Sub

	''' <summary>
	''' Each editor is tied to a fixed column of FlxProductDetails: 3 for product name, 4 for batch,
	''' 5 for quantity and 6 for free quantity. These indices must change if the grid's columns
	''' change.
	''' </summary>
	Private Sub VerticallyAlignAllControlsonGrid()
		'------------------------------------------------------------------------------------
		'   Purpose : To Vertically align controls on Flex_Product_Details, List Grid
		'   Input Parameters    :
		'   Output Parameters   :
		'   Called by :
		'   Calls :
		'	Date	:  5 Dec 2008
		'   Modified    :

		'------------------------------------------------------------------------------------
		Try
			VerticallyAlignControlOnGrid(FlxProductDetails, 3, cmbProdName)
			VerticallyAlignControlOnGrid(FlxProductDetails, 4, cmbBatch)
			VerticallyAlignControlOnGrid(FlxProductDetails, 5, txtQty)
			VerticallyAlignControlOnGrid(FlxProductDetails, 6, txtFreeQty) '' To Set Flex Grid Parameters
		Catch excp As Exception
			' Any failure is rethrown as an ApplicationException. Its message is the original
			' message plus the form's type name and the failing method's name; the original
			' exception is not attached.
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Sub

	''' <summary>
	''' This places the same four editors as VerticallyAlignAllControlsonGrid, but along the
	''' horizontal axis of FlxProductDetails.
	''' </summary>
	Private Sub HorizontallyAlignAllControlsOnGrid()
		'------------------------------------------------------------------------------------
		'   Purpose : Horizontally aligns Controls on Flex_Product_Details in List Grid
		'   Input Parameters    :
		'   Output Parameters   :
		'   Called by :
		'   Calls :
		'	Date	:   5-Dec-2008
		'   Modified    :

		'------------------------------------------------------------------------------------
		Try
			HorizontallyAlignControlOnGrid(cmbProdName, FlxProductDetails)
			HorizontallyAlignControlOnGrid(cmbBatch, FlxProductDetails)
			HorizontallyAlignControlOnGrid(txtQty, FlxProductDetails)
			HorizontallyAlignControlOnGrid(txtFreeQty, FlxProductDetails)
		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Sub


	''' <summary>
	''' The four entries are added in a fixed order. PrepareSQL turns the chosen text into the codes
	''' F, S, P or C, and FillFlxProducts turns those codes back into the same text.
	''' </summary>
	Public Sub FillProductType()
		'------------------------------------------------------------------------------------
		'	Purpose	    : This function fills Product Identity combobox.
		'	Input Parameters    :	ProdIdentity combo box 
		'	Output Parameters   :	Filled by Prodidentity 
		'	Called by	        :	
		'	Calls	            : 	Combo.AddItem 
		'	Date	            : 	3-April-2004	
		'	Modified	        : 		
		'------------------------------------------------------------------------------------
		Try
		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
		' Clearing first means a repeated call still leaves exactly four entries.
		cmbProdIdentity.Items.Clear()
		cmbProdIdentity.Items.Add("Finished Goods")
		cmbProdIdentity.Items.Add("Sample Product")
		cmbProdIdentity.Items.Add("Promotional Product")
		cmbProdIdentity.Items.Add("Cache Cover")

	End Sub

	''' <summary>
	''' A Bisque background marks each required field: name, short name, UOM, shipper name,
	''' identity, loose units and product ID.
	''' </summary>
	Private Sub SetMandetoryFields()
		'------------------------------------------------------------------------------------
		'   Purpose : To set Mandetory fields
		'   Input Parameters    :
		'   Output Parameters   :
		'   Called by :
		'   Calls :
		'	Date	:  22 Nov 2008
		'   Modified    :

		'------------------------------------------------------------------------------------
		txtprod_name.BackColor = Color.Bisque			'Product Name
		txtprod_short_name.BackColor = Color.Bisque      'Product Short Name
		txtuom.BackColor = Color.Bisque
		txtShipperName.BackColor = Color.Bisque			'Carton Per Shipper	
		cmbProdIdentity.BackColor = Color.Bisque 'Product Identity
		txtshipper_units.BackColor = Color.Bisque			'No of loose units
		txtProductID.BackColor = Color.Bisque


	End Sub

	''' <summary>
	''' When gblnProductControls is False, the volume box is hidden and the attribute grid is
	''' stretched to 4000. In both cases the UCP check box stays visible.
	''' </summary>
	Public Sub SetInitialSettings()
		'------------------------------------------------------------------------------------
		'	Purpose	    : Sets display parameters for UCP and volume control and control lengths of grid controls.
		'	Input Parameters    :	
		'	Output Parameters   :	
		'	Called by	        :
		'	Calls	            : 	
		'	Date	            : 	2-Feb-2005
		'	Modified	        : 5-April-2005	
		'------------------------------------------------------------------------------------

		Try
			If gblnProductControls = False Then

				chkucp.Visible = True

				'To make the flex grid list of Blank column 
				flxProductAttributes.Height = 4000

				txtvolume.Visible = False

			Else
				chkucp.Visible = True
				txtvolume.Visible = True 'Volume parameter is set.
			End If
		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Sub

	''' <summary>
	''' The search condition is built from whatever the detail fields hold. Matches go to the list
	''' grid, and the form then shows either the detail tab or the list tab depending on how many
	''' rows came back.
	''' </summary>
	Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click
		'------------------------------------------------------------------------------------
		'	Purpose	    : This routine finds the record, if it is present in the database,depending upon the
		'					argument passed to this routine.
		'	Input Parameters    :	
		'	Output Parameters   :	
		'	Called by	        :	
		'	Calls	            : 	OpenProduct,  it returns a recordset holding the search result.
		'	Date	            : 	3-April-2005	
		'	Modified	        : 	29-April-2005 , 7-May-2005 , 13-May-2005	
		'------------------------------------------------------------------------------------
		Dim dstOpenProduct As DataSet
		Dim objProduct As BusServices.bsProduct
		Dim strSQL As String
		Try
			' The search stops early when the user lacks the find right or the button is disabled.
			If (mblnCanFind = False) Or (cmdFind.Enabled = False) Then Exit Sub

			objProduct = New BusServices.bsProduct
			If mblnAddFlag = True Or mblnEditFlag = True Then Exit Sub

			dstOpenProduct = New DataSet

			strSQL = PrepareSQL()


			' Data is fetched for the first record matching
			dstOpenProduct = objProduct.OpenProduct(gStrLOBCode, "%", PrepareSQL(), True, False)
			' For example, one match opens the detail tab at index 0, and three matches open the
			' list tab at index 1.
			If dstOpenProduct.Tables(0).DefaultView.Count > 0 Then
				If txtprod_name.Enabled = True And txtprod_name.Visible = True Then
					txtprod_name.Focus()
				End If
				' The list is filled before ClearForm because ClearForm blanks the search fields
				' but never touches flxProductList. The condition has already been built by then,
				' so the results survive the clearing.
				FillFlxProducts(dstOpenProduct)

				' Row 1 is the first data row, just below the header.
				flxProductList.Row = 1
				' initialize all controls 
				ClearForm()
				' ListData runs after ClearForm, so whatever it writes starts from blank controls.
				ListData(dstOpenProduct)

				If dstOpenProduct.Tables(0).DefaultView.Count = 1 Then
					tabProduct.SelectedIndex = 0

				Else
					tabProduct.SelectedIndex = 1
				End If
				' After a successful find, the name, code, UOM, expiry, stock margin and flag
				' controls are made read-only or disabled, so the result can only be viewed.
				txtprod_short_name.ReadOnly = True
				txtprod_short_name.BackColor = Color.Bisque
				txtprod_name.ReadOnly = True
				txtprod_name.BackColor = Color.Bisque
				txtuom.ReadOnly = True
				chkbatch_item.Enabled = False
				txtprod_exp_month.ReadOnly = True
				chkucp.Enabled = False
				ChkIsActive.Enabled = False
				txtprod_near_exp_month.ReadOnly = True
				chkCombiPack.Enabled = False
				txtStckMargin.ReadOnly = True
				chkScheduled.Enabled = False
			Else
				' Clears the form
				ClearForm()
				If txtprod_name.Enabled = True And txtprod_name.Visible = True Then
					txtprod_name.Focus()
				End If
				tabProduct.SelectedIndex = 0
				txtInformation.Text = " 0 / 0 "

			End If
			dstOpenProduct = Nothing
			objProduct = Nothing
		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Sub

	''' <summary>
	''' Every search field and detail control is reset to blank or unchecked, the detail grids are
	''' emptied, and the grid editors and search labels are hidden. cmdFind_Click relies on this
	''' reset happening after the search condition has been read.
	''' </summary>
	Private Sub ClearForm()
		'------------------------------------------------------------------------------------
		'	Purpose	    : This function initializes the entire form.
		'					It is called after adding new records,after the Cancel button is clicked,
		'                    after the searching.
		'	Input Parameters    :	
		'	Output Parameters   :	
		'	Called by	        :	Cmd_Cancel_Click, FindRecord
		'	Calls	            : 	Clear (initializes each control to blank)
		'	Date	            : 	3-April-2005	
		'   Modified            : 29-April-2005

		'------------------------------------------------------------------------------------
		'clears the form
		txtProductID.Text = ""
		txtprod_name.Text = ""
		txtprod_short_name.Text = ""
		chkbatch_item.Checked = 0
		txtprod_exp_month.Text = ""
		txtprod_near_exp_month.Text = ""
		txtuom.Text = ""
		txtShipperName.Text = ""
		txtshipper_units.Text = ""
		cmbProdIdentity.Text = ""
		cmbProdIdentity.SelectedIndex = -1
		chkucp.Checked = 0
		ChkIsActive.Checked = 0
		txtweight.Text = ""
		txtvolume.Text = ""
		txtCartonPerShipper.Text = ""
		txtPacksPerCarton.Text = ""
		txtLicenseNo.Text = ""
		' Setting Rows to 1 leaves only the header row, which drops every data row.
		fgrComposite.Rows = 1
		flxProductAttributes.Rows = 1
		' Shrinking to 1 and then growing to 2 discards old content and leaves one empty row below
		' the header.
		FlxProductDetails.Rows = 1
		FlxProductDetails.Rows = 2

		txtprodshortCode.Text = ""

		txtFreeQty.Text = ""

		txtQty.Text = ""

		txtStckMargin.Text = ""

		chkCombiPack.Checked = False

		cmbProdName.Text = ""
		cmbProdName.SelectedIndex = -1
		cmbProdName.Visible = False
		cmbBatch.Text = ""
		cmbBatch.SelectedIndex = -1
		cmbBatch.Visible = False

		chkScheduled.Checked = False

		txtQty.Visible = False
		txtFreeQty.Visible = False
		txtHSNCode.Text = ""
		txtRetailConvFactor.Text = ""
		lblSearchCriteria.Visible = False
		lblSearch.Visible = False
		lblSearchCriteria.Text = ""
		txtHSNCode.Text = ""
	End Sub

	''' <summary>
	''' The result is a condition with no WHERE keyword, for example "Prod_name Like 'AB%'". Each
	''' filled field adds a clause that ends in AND, and the final trim removes the last one. With
	''' no field filled, the result is an empty string.
	''' </summary>
	Function PrepareSQL() As String
		'------------------------------------------------------------------------------------
		'	Purpose	    : Returns the condition by concatenating search fields for Query.
		'					This function is called by GetRecord and GetPreviousRecord Function.
		'	Input Parameters    :	
		'	Output Parameters   : This function returns string consisting of condition for query.
		'	Called by	        :	This sub is called by GetRecordFunction
		'	Calls	            : 	Nil
		'	Date	            : 	3-April-2005	
		'	Modified	        : 	
		'------------------------------------------------------------------------------------
		Try

			PrepareSQL = ""

			' txtprodshortCode is matched against Prod_Short_Name as a prefix, while
			' txtprod_short_name is matched exactly against Prod_Code.
			If VB.Trim(txtprodshortCode.Text) <> "" Then
				' Single quotes are doubled so the value stays inside the literal, for example
				' O'Neil becomes O''Neil.
				PrepareSQL = PrepareSQL & " Prod_Short_Name LIKE '" & VB.Replace(VB.Trim(txtprodshortCode.Text), "'", "''") & "%'  AND"
			End If
			If VB.Trim(txtprod_name.Text) <> "" Then
				' Unlike the other fields, the name text is not trimmed before it is used. Leading
				' or trailing spaces therefore become part of the prefix.
				PrepareSQL = PrepareSQL & " Prod_name Like '" & VB.Replace(txtprod_name.Text, "'", "''") & "%'  AND"
			End If
			If VB.Trim(txtprod_short_name.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Prod_Code = '" & VB.Replace(VB.Trim(txtprod_short_name.Text), "'", "''") & "'  AND"
			End If
			If VB.Trim(txtuom.Text) <> "" Then
				PrepareSQL = PrepareSQL & " UOM LIKE '" & VB.Replace(VB.Trim(txtuom.Text), "'", "''") & "%' AND "
			End If
			If VB.Trim(txtprod_exp_month.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Prod_Exp_Month LIKE '" & VB.Replace(VB.Trim(txtprod_exp_month.Text), "'", "''") & "%'  AND"
			End If
			If VB.Trim(txtprod_near_exp_month.Text) <> "" Then
				' Near-expiry month must match exactly, while expiry month is matched as a prefix.
				PrepareSQL = PrepareSQL & " Prod_Near_Exp_Month = '" & VB.Replace(VB.Trim(txtprod_near_exp_month.Text), "'", "''") & "'  AND"
			End If
			' Packs per carton adds two clauses, a contains match here and a prefix match below.
			' Because they are joined with AND, together they require the value to start with the
			' entered text.
			If VB.Trim(txtPacksPerCarton.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Packs_Per_Carton LIKE '%" & VB.Replace(VB.Trim(txtPacksPerCarton.Text), "'", "''") & "%'  AND"
			End If

			' The identity text maps to a single-letter code. Any text other than the first three
			' entries, including typed text, maps to C.
			If VB.Trim(cmbProdIdentity.Text) <> "" Then
				If cmbProdIdentity.Text = "Finished Goods" Then
					PrepareSQL &= " Prod_Identity = 'F'  AND"
				ElseIf cmbProdIdentity.Text = "Sample Product" Then
					PrepareSQL &= " Prod_Identity = 'S'  AND"
				ElseIf cmbProdIdentity.Text = "Promotional Product" Then
					PrepareSQL &= " Prod_Identity = 'P'  AND"
				Else ' cmbProdIdentity.Text = "Cache Cover"
					PrepareSQL &= " Prod_Identity = 'C'  AND"
				End If
			End If


			' Weight and carton per shipper use contains matches, so entering 5 also finds 15 or
			' 50.
			If VB.Trim(txtweight.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Weight LIKE '%" & VB.Replace(VB.Trim(txtweight.Text), "'", "''") & "%'  AND"
			End If
			If VB.Trim(txtPacksPerCarton.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Packs_Per_Carton LIKE '" & VB.Replace(VB.Trim(txtPacksPerCarton.Text), "'", "''") & "%'  AND"
			End If
			If VB.Trim(txtCartonPerShipper.Text) <> "" Then
				PrepareSQL = PrepareSQL & " Carton_per_Shipper LIKE '%" & VB.Replace(VB.Trim(txtCartonPerShipper.Text), "'", "''") & "%'  AND"
			End If

			' LSet keeps all but the last five characters, which removes the trailing "  AND" or "
			' AND ". For example, " Prod_name Like 'AB%'  AND" becomes "Prod_name Like 'AB%'".
			If VB.Trim(PrepareSQL) <> "" Then
				PrepareSQL = VB.Trim(LSet(PrepareSQL, Len(PrepareSQL) - 5))
			End If
		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Function

	''' <summary>
	''' The grid is rebuilt from the DefaultView of the first table, one row per record. Each
	''' identity code is shown as its combo text.
	''' </summary>
	Sub FillFlxProducts(ByVal dstOpenProduct As DataSet)
		'------------------------------------------------------------------------------------
		'	Purpose	    : Fills the flxProducts_Selected flexgrid with the data passed in the recordset.
		'	Input Parameters    :	recordet 
		'	Output Parameters   :	
		'	Called by	        :	cmdFind_Click
		'	Calls	            : 	Flex Row, Col etc 
		'	Date	            : 	3-April-2005	
		'	Modified	        : 5-April-2005
		'------------------------------------------------------------------------------------

		Dim lngCnt As Long

		Try

			' Resetting Rows to 1 removes the previous search's rows but keeps the header.
			flxProductList.Rows = 1
			' The upper bound is Count - 1, so an empty view runs no iterations and leaves only
			' the header.
			For lngCnt = 0 To CObj(dstOpenProduct.Tables(0).DefaultView.Count - 1)
				' The grid grows by one row before each write, so row lngCnt + 1 always exists
				' when TextMatrix sets it.
				flxProductList.Rows = flxProductList.Rows + 1
				flxProductList.TextMatrix(lngCnt + 1, 1) = dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("PROD_CODE")
				flxProductList.TextMatrix(lngCnt + 1, 2) = dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("Prod_Name")
				flxProductList.TextMatrix(lngCnt + 1, 4) = dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("Prod_ID")
				' The code is trimmed so padded values such as "F " still match. A code other than
				' F, S, P or C leaves column 3 blank.
				If Trim(dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("PROD_IDENTITY")) = "F" Then
					flxProductList.TextMatrix(lngCnt + 1, 3) = "Finished Goods"
				ElseIf Trim(dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("PROD_IDENTITY")) = "S" Then
					flxProductList.TextMatrix(lngCnt + 1, 3) = "Sample Product"
				ElseIf Trim(dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("PROD_IDENTITY")) = "P" Then
					flxProductList.TextMatrix(lngCnt + 1, 3) = "Promotional Product"
				ElseIf Trim(dstOpenProduct.Tables(0).DefaultView(lngCnt).Item("PROD_IDENTITY")) = "C" Then
					flxProductList.TextMatrix(lngCnt + 1, 3) = "Cache Cover"
				End If
			Next
			dstOpenProduct = Nothing

		Catch excp As Exception
			Throw New ApplicationException(excp.Message & vbCrLf + TypeName(Me) + ":" + excp.TargetSite.Name)
		End Try
	End Sub


End Class

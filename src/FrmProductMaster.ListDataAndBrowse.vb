Imports BusServices
Imports Utilities
Imports System.Drawing.Printing
Imports System.Math


Partial Public Class FrmProductMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies one product record into the detail screen, reading only the first row of the first
    ''' table's default view of the passed DataSet. Text fields are trimmed and left empty when the
    ''' column is null, and Y/N columns tick their checkboxes. It then fetches the product's sales
    ''' rates, attributes and combination-pack contents through BSProduct and fills the two grids.
    ''' The flag mblnEnableUCP is set from the rate lookup. Any failure is rethrown as an
    ''' ApplicationException that carries the form type name and the failing method's name.
    ''' </summary>
    Public Sub ListData(ByVal dstopendata As DataSet)
        Dim rsVocherItemDtls As New DataSet
        Dim i As Integer
        Dim objBsProducts As BSProduct = New BSProduct
        Dim rsProductAttb As New DataSet
        Dim rsProdCombi As New DataSet
        Dim intRow As Integer
        Try
            txtProductID.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_ID")), dstopendata.Tables(0).DefaultView.Item(0)("PROD_ID"), ""))
            txtprod_name.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_NAME")), dstopendata.Tables(0).DefaultView.Item(0)("PROD_NAME"), ""))
            txtprod_short_name.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_CODE")), dstopendata.Tables(0).DefaultView.Item(0)("PROD_CODE"), ""))
            txtprodshortCode.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_SHORT_NAME")), dstopendata.Tables(0).DefaultView.Item(0)("PROD_SHORT_NAME"), ""))

            ' A checkbox is ticked only for an exact "Y"; a null value, "N" or any other value
            ' leaves it unticked. The same pattern repeats below for batch item, scheduled, active
            ' and combi pack.
            If Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("UCP")) Then
                If dstopendata.Tables(0).DefaultView.Item(0)("UCP") = "Y" Then
                    chkucp.CheckState = CheckState.Checked
                Else
                    chkucp.CheckState = CheckState.Unchecked
                End If
            Else
                chkucp.CheckState = CheckState.Unchecked
            End If

            ''check if product is in sales rate master
            If Trim(txtProductID.Text) <> "" Then
                rsVocherItemDtls = objBsProducts.GetRate(Trim(txtProductID.Text))
                If rsVocherItemDtls.Tables(0).DefaultView.Count > 0 Then
                    mblnEnableUCP = False
                Else
                    mblnEnableUCP = True
                End If
            Else
                mblnEnableUCP = True
            End If
            If Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("BATCH_ITEM")) Then
                If dstopendata.Tables(0).DefaultView.Item(0)("BATCH_ITEM") = "Y" Then
                    chkbatch_item.CheckState = CheckState.Checked
                Else
                    chkbatch_item.CheckState = CheckState.Unchecked
                End If
            Else
                chkbatch_item.CheckState = CheckState.Unchecked
            End If

            If Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("SCHEDULED")) Then
                If dstopendata.Tables(0).DefaultView.Item(0)("SCHEDULED") = "Y" Then
                    chkScheduled.CheckState = CheckState.Checked
                Else
                    chkScheduled.CheckState = CheckState.Unchecked
                End If
            Else
                chkScheduled.CheckState = CheckState.Unchecked
            End If

            ' A null expiry month and a stored 0 both show as blank, so 24 displays as "24" but 0
            ' displays as "". The non-zero test compares the trimmed value with 0, so the column
            ' must hold something convertible to a number.
            txtprod_exp_month.Text = Trim(If(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_EXP_MONTH")), IIf(Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_EXP_MONTH")) <> 0, Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_EXP_MONTH")), ""), ""))
            txtprod_near_exp_month.Text = Trim(If(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("PROD_NEAR_EXP_MONTH")), IIf(Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_NEAR_EXP_MONTH")) <> 0, Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_NEAR_EXP_MONTH")), ""), ""))
            txtuom.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("UOM")), dstopendata.Tables(0).DefaultView.Item(0)("UOM"), ""))

            If Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("ISACTIVE")) Then
                If dstopendata.Tables(0).DefaultView.Item(0)("ISACTIVE") = "Y" Then
                    ChkIsActive.CheckState = CheckState.Checked
                Else
                    ChkIsActive.CheckState = CheckState.Unchecked
                End If
            Else
                ChkIsActive.CheckState = CheckState.Unchecked
            End If

            txtweight.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("WEIGHT")), dstopendata.Tables(0).DefaultView.Item(0)("WEIGHT"), ""))
            txtvolume.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("VOLUME")), dstopendata.Tables(0).DefaultView.Item(0)("VOLUME"), ""))
            txtCartonPerShipper.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("Carton_Per_Shipper")), dstopendata.Tables(0).DefaultView.Item(0)("Carton_Per_Shipper"), ""))
            txtPacksPerCarton.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("Packs_Per_Carton")), dstopendata.Tables(0).DefaultView.Item(0)("Packs_Per_Carton"), ""))
            txtStckMargin.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("STCK_MARGIN")), dstopendata.Tables(0).DefaultView.Item(0)("STCK_MARGIN"), ""))
            txtLicenseNo.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("LICENSE_NO")), dstopendata.Tables(0).DefaultView.Item(0)("LICENSE_NO"), ""))
            txtHSNCode.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("HSNCODE")), dstopendata.Tables(0).DefaultView.Item(0)("HSNCODE"), ""))
            txtRetailConvFactor.Text = Trim(IIf(Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("RETAIL_CONV_FACTOR")), dstopendata.Tables(0).DefaultView.Item(0)("RETAIL_CONV_FACTOR"), ""))
            If Not IsDBNull(dstopendata.Tables(0).DefaultView.Item(0)("ISCOMBI_PACK")) Then
                If dstopendata.Tables(0).DefaultView.Item(0)("ISCOMBI_PACK") = "Y" Then
                    chkCombiPack.CheckState = CheckState.Checked
                Else
                    chkCombiPack.CheckState = CheckState.Unchecked
                End If
            Else
                chkCombiPack.CheckState = CheckState.Unchecked
            End If

            ' Single-letter identity codes are turned into the combo's display text. A code
            ' outside F, S, P and C leaves the combo's current text as it was.
            If Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_IDENTITY")) = "F" Then
                cmbProdIdentity.Text = "Finished Goods"
            ElseIf Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_IDENTITY")) = "S" Then
                cmbProdIdentity.Text = "Sample Product"
            ElseIf Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_IDENTITY")) = "P" Then
                cmbProdIdentity.Text = "Promotional Product"
            ElseIf Trim(dstopendata.Tables(0).DefaultView.Item(0)("PROD_IDENTITY")) = "C" Then
                cmbProdIdentity.Text = "Cache Cover"
            End If

            If Trim(txtProductID.Text) <> "" Then
                ' Resetting to the header row first drops any rows left from the previously shown
                ' product. A product with no attributes therefore ends up with an empty grid.
                flxProductAttributes.Rows = 1
                rsProductAttb = objBsProducts.GetAttributes(Trim(txtProductID.Text))
                If rsProductAttb.Tables(0).DefaultView.Count > 0 Then
                    ' Row 0 is the header, so the row count is the record count plus one and
                    ' record i goes to row i+1. For example, three attributes give four rows,
                    ' filled at rows 1 to 3.
                    flxProductAttributes.Rows = rsProductAttb.Tables(0).DefaultView.Count + 1
                    For i = 0 To rsProductAttb.Tables(0).DefaultView.Count - 1
                        ' Columns 2 and 3 hold the IDs and are zero width, set in MainFgColName.
                        ' They stay readable through get_TextMatrix while only the names in
                        ' columns 1 and 4 are seen.
                        flxProductAttributes.set_TextMatrix(i + 1, 2, rsProductAttb.Tables(0).DefaultView.Item(i)("Prod_Attb_ID"))
                        flxProductAttributes.set_TextMatrix(i + 1, 1, rsProductAttb.Tables(0).DefaultView.Item(i)("Prod_Attb_Name"))
                        flxProductAttributes.set_TextMatrix(i + 1, 3, rsProductAttb.Tables(0).DefaultView.Item(i)("Prod_Anal_ID"))
                        flxProductAttributes.set_TextMatrix(i + 1, 4, rsProductAttb.Tables(0).DefaultView.Item(i)("Prod_Anal_Name"))
                    Next
                End If
            End If
            If Trim(txtProductID.Text) <> "" Then
                FlxProductDetails.Rows = 1
                rsProdCombi = objBsProducts.GetProdCombination(Trim(txtProductID.Text))
                If rsProdCombi.Tables(0).Rows.Count > 0 Then
                    FlxProductDetails.Rows = rsProdCombi.Tables(0).Rows.Count + 1
                    For intRow = 0 To rsProdCombi.Tables(0).Rows.Count - 1
                        ' The columns follow MainFgColName's layout: 1 product ID and 2 code are
                        ' hidden, then 3 name, 4 batch, 5 total quantity and 6 free quantity.
                        FlxProductDetails.set_TextMatrix(intRow + 1, 1, rsProdCombi.Tables(0).Rows(intRow).Item("PROD_ID"))
                        FlxProductDetails.set_TextMatrix(intRow + 1, 2, rsProdCombi.Tables(0).Rows(intRow).Item("PROD_CODE"))
                        FlxProductDetails.set_TextMatrix(intRow + 1, 3, rsProdCombi.Tables(0).Rows(intRow).Item("PROD_NAME"))
                        FlxProductDetails.set_TextMatrix(intRow + 1, 4, rsProdCombi.Tables(0).Rows(intRow).Item("Batch_ID"))
                        FlxProductDetails.set_TextMatrix(intRow + 1, 5, rsProdCombi.Tables(0).Rows(intRow).Item("QTY"))
                        FlxProductDetails.set_TextMatrix(intRow + 1, 6, rsProdCombi.Tables(0).Rows(intRow).Item("FREE_QTY"))
                    Next
                End If
            End If

            ' Edit is always switched off here. The list double-click handler turns it back on
            ' after this returns, and only when mblnCanEdit allows it.
            CmdEdit.Enabled = False

            tabProduct.SelectedIndex = 0
            rsVocherItemDtls = Nothing
            rsProductAttb = Nothing
            objBsProducts = Nothing
        Catch excep As Exception
            Throw New ApplicationException(excep.Message + vbCrLf + Me.GetType().Name + ":" + excep.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column count, width, alignment and header text of the product list, attribute and
    ''' combination grids. Widths are in FlexGrid twips, and column 0 at 250 is the narrow fixed
    ''' column. A width of 0 hides a column that still holds data. Alignment 1 is left-centre and 7
    ''' is right-centre, so the two quantity columns line up on the right.
    ''' </summary>
    Public Sub MainFgColName()
        flxProductList.Cols = 5
        flxProductList.ColWidth(0) = 250
        flxProductList.ColWidth(1) = 1700
        flxProductList.ColWidth(2) = 4000
        flxProductList.ColWidth(3) = 1700
        ' Column 4 holds the product ID, which the double-click handler reads to open a product,
        ' so it is kept but given zero width.
        flxProductList.ColWidth(4) = 0

        flxProductList.ColAlignment(1) = 1
        flxProductList.ColAlignment(2) = 1
        flxProductList.ColAlignment(3) = 1

        flxProductList.set_TextMatrix(0, 1, "Product Code")
        flxProductList.set_TextMatrix(0, 2, "Product Name")
        flxProductList.set_TextMatrix(0, 3, "Product Identity")
        flxProductList.set_TextMatrix(0, 4, "Product ID")

        flxProductAttributes.Cols = 5
        flxProductAttributes.ColWidth(0) = 250
        flxProductAttributes.ColWidth(2) = 0
        flxProductAttributes.ColWidth(1) = 3700
        flxProductAttributes.ColWidth(3) = 0
        flxProductAttributes.ColWidth(4) = 3800

        flxProductAttributes.ColAlignment(2) = 1
        flxProductAttributes.ColAlignment(1) = 1
        flxProductAttributes.ColAlignment(3) = 1
        flxProductAttributes.ColAlignment(4) = 1

        flxProductAttributes.set_TextMatrix(0, 2, "Attribute ID")
        flxProductAttributes.set_TextMatrix(0, 1, "Attribute Name")
        flxProductAttributes.set_TextMatrix(0, 3, "Analysis ID")
        flxProductAttributes.set_TextMatrix(0, 4, "Analysis Name")

        FlxProductDetails.Cols = 7
        FlxProductDetails.ColWidth(0) = 250
        FlxProductDetails.ColWidth(1) = 0
        FlxProductDetails.ColWidth(2) = 0
        FlxProductDetails.ColWidth(3) = 4000
        FlxProductDetails.ColWidth(4) = 1200
        FlxProductDetails.ColWidth(5) = 900
        FlxProductDetails.ColWidth(6) = 900
        FlxProductDetails.ColAlignment(6) = 7
        FlxProductDetails.ColAlignment(5) = 7

        FlxProductDetails.set_TextMatrix(0, 1, "Product ID")
        FlxProductDetails.set_TextMatrix(0, 2, "Product Code")
        FlxProductDetails.set_TextMatrix(0, 3, "Product Name")
        FlxProductDetails.set_TextMatrix(0, 4, "Batch No")
        FlxProductDetails.set_TextMatrix(0, 5, "Tot Qty")
        FlxProductDetails.set_TextMatrix(0, 6, "Free Qty")

    End Sub
    ''' <summary>
    ''' Shows or hides the attribute selection combo. AttributeGridControls below does the same
    ''' thing.
    ''' </summary>
    Private Sub GridControls(ByVal sState As Boolean)
        cmbProductAttributes.Visible = sState
    End Sub
    ''' <summary>
    ''' Shows or hides the four entry controls used for combination-pack lines together, so they
    ''' always appear or disappear as a set.
    ''' </summary>
    Private Sub ProductDetailsGridControl(ByVal sState As Boolean)
        cmbProdName.Visible = sState
        cmbBatch.Visible = sState
        txtQty.Visible = sState
        txtFreeQty.Visible = sState
    End Sub
    ''' <summary>
    ''' A double-click on the header row, outside column 0, sorts the list. A double-click on a data
    ''' row loads that product into the detail screen. Errors are shown in a message box rather than
    ''' rethrown, because this is a UI event.
    ''' </summary>
    Private Sub flxProductList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxProductList.DblClick
        Dim blnEnableAdd As Boolean = True
        Dim rsListData As New DataSet
        Dim bsObj As New BSProduct
        Dim stxProdCode As String
        Try
            If flxProductList.Rows > 1 Then
                If flxProductList.MouseRow = 0 And flxProductList.MouseCol <> 0 Then
                    ' The grid is hidden while FlexSort reorders it and shown again afterwards.
                    flxProductList.Visible = False
                    FlexSort(flxProductList)
                    flxProductList.Visible = True
                End If
                If flxProductList.MouseRow <> 0 And flxProductList.MouseCol <> 0 Then
                    ' The ID comes from the selected Row, not from MouseRow. It is read from
                    ' hidden column 4.
                    stxProdCode = flxProductList.get_TextMatrix(flxProductList.Row, 4)
                    ' Single quotes in the ID are doubled, so O'Brien becomes O''Brien, because
                    ' the value is placed inside a quoted SQL literal in the filter string.
                    rsListData = bsObj.OpenProduct(gStrLOBCode, "%", " Prod_Id= '" & Replace(flxProductList.get_TextMatrix(flxProductList.Row, 4), "'", "''") & "'", True, False)
                    If rsListData.Tables(0).DefaultView.Count > 0 Then
                        Call ListData(rsListData)
                        tabProduct.SelectedIndex = 0
                        ' blnEnableAdd is always True here, so only the mblnCanEdit permission
                        ' decides whether Edit becomes available.
                        CmdEdit.Enabled = blnEnableAdd And mblnCanEdit
                    End If
                End If
            End If
        Catch excep As Exception
            MsgBox(excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Runs after the Try block whether it succeeded or not, releasing the references for both
        ' paths.
        rsListData = Nothing
        bsObj = Nothing
    End Sub

    ''' <summary>
    ''' Discards the current add or edit. It goes back to browse state, then restores the list
    ''' header captions and removes bold from header cells 1 and 2.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            BrowseState()
            ' CellFontBold acts on the current cell, so Row must be 0 and Col must be set to each
            ' header column before the bold flag is cleared.
            flxProductList.Row = 0
            flxProductList.set_TextMatrix(0, 1, "Product Code")
            flxProductList.set_TextMatrix(0, 2, "Product Name")
            flxProductList.Col = 1
            flxProductList.CellFontBold = False
            flxProductList.Col = 2
            flxProductList.CellFontBold = False
            ' Unlocks the name and code boxes so they can be typed in again after cancelling.
            txtprod_name.ReadOnly = False
            txtprod_short_name.ReadOnly = False
        Catch excep As Exception
            MsgBox(excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into browse mode. Only Add and Find can be enabled, and each also needs its
    ''' permission flag. Flags and editing checkboxes are switched off, the add and edit mode flags
    ''' are cleared, the product list is emptied down to its header, and the fields are cleared.
    ''' Errors are wrapped and rethrown, so callers such as CmdCancel_Click show them.
    ''' </summary>
    Private Sub BrowseState()
        Dim blnEnableAdd As Boolean = True
        Dim blnEnableFind As Boolean = True

        Try
            cmdAdd.Enabled = blnEnableAdd And mblnCanAdd
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = False
            cmdFind.Enabled = blnEnableFind And mblnCanFind
            txtuom.ReadOnly = False
            txtuom.BackColor = Color.Bisque
            chkbatch_item.Enabled = False
            chkucp.Enabled = False
            ChkIsActive.Enabled = False
            txtProductID.ReadOnly = False

            txtprod_exp_month.ReadOnly = False
            txtprod_near_exp_month.ReadOnly = False

            ' The active box is unticked before ClearForm runs, so browse mode never shows a stale
            ' active state.
            ChkIsActive.CheckState = CheckState.Unchecked

            tabProduct.SelectedIndex = 0

            AttributeGridControls(False)
            chkScheduled.Enabled = False
            chkCombiPack.Enabled = False
            ' Both mode flags are cleared here. FillFlxAttributes then sees mblnEditFlag as False
            ' and does not try to reapply saved selections.
            mblnAddFlag = False
            mblnEditFlag = False
            ' Setting Rows to 1 keeps only the header row, so the list must be searched again
            ' before a product can be opened.
            flxProductList.Rows = 1
            Call ClearForm()
            If txtprod_name.Visible And txtprod_name.Enabled Then
                txtprod_name.Focus()
            End If
        Catch excep As Exception
            Throw New ApplicationException(excep.Message + vbCrLf + Me.GetType().Name + ":" + excep.TargetSite.Name)
        End Try

    End Sub

    Private Sub AttributeGridControls(ByVal sState As Boolean)
        cmbProductAttributes.Visible = sState
    End Sub

    ''' <summary>
    ''' The guard means that a call made while Add is disabled, or without add permission, does
    ''' nothing. This also covers keyboard shortcuts that raise the event.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub
        Try
            mblnAddFlag = True

            Call ActionState(False)
            ' "New" fills the ID box until a real ID exists. Because it is not blank,
            ' ListData-style checks on an empty ID would treat the record as having an ID.
            txtProductID.Text = "New"
            txtprod_short_name.Focus()
            chkbatch_item.Enabled = True
            ' The expiry month boxes are editable, with the Bisque background, only if the batch
            ' item box is ticked at the moment Add is clicked. Otherwise they are locked and
            ' white.
            If chkbatch_item.Checked Then
                txtprod_exp_month.ReadOnly = False
                txtprod_exp_month.BackColor = Color.Bisque
                txtprod_near_exp_month.ReadOnly = False
                txtprod_near_exp_month.BackColor = Color.Bisque
            Else
                txtprod_exp_month.ReadOnly = True
                txtprod_exp_month.BackColor = Color.White
                txtprod_near_exp_month.ReadOnly = True
                txtprod_near_exp_month.BackColor = Color.White
            End If
            chkucp.Enabled = True
            ChkIsActive.Enabled = True

            chkCombiPack.Enabled = True
            chkScheduled.Enabled = True
            ' Defaults are applied after the checkboxes are enabled, so UCP starts unticked and
            ' the near-expiry month starts empty for every new product.
            Call LoadDefaultValues()
            ' Loads the full attribute list into the grid, so a new product starts with every
            ' attribute listed and no analysis values chosen.
            Call FillFlxAttributes()
            If txtprod_name.Visible And txtprod_name.Enabled Then
                txtprod_short_name.Focus()
            End If
            txtprod_short_name.BackColor = Color.Bisque
        Catch excep As Exception
            MsgBox(excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Public Sub LoadDefaultValues()
        chkucp.CheckState = CheckState.Unchecked
        txtprod_near_exp_month.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the attribute grid with every attribute from OpenProdAtrb, filling only name column 1
    ''' and hidden ID column 2. The analysis columns are left empty for the user to pick. If the
    ''' query returns no rows, the grid keeps whatever rows it already had. In edit mode,
    ''' FillExistingSelections then runs after the rows exist. Errors are wrapped and rethrown.
    ''' </summary>
    Public Sub FillFlxAttributes()
        Dim rsProdAtrb As DataSet
        Dim objBsProdAtrb As BSProduct = New BSProduct
        Dim intRowCtr As Integer
        Try
            rsProdAtrb = objBsProdAtrb.OpenProdAtrb()
            If rsProdAtrb.Tables(0).DefaultView.Count > 0 Then

                ' The grid is first reduced to its header, then sized to the attribute count plus
                ' the header row. For example, five attributes give six rows, filled at rows 1 to
                ' 5.
                flxProductAttributes.Rows = 1
                flxProductAttributes.Rows = rsProdAtrb.Tables(0).DefaultView.Count + 1

                For intRowCtr = 0 To rsProdAtrb.Tables(0).DefaultView.Count - 1
                    flxProductAttributes.set_TextMatrix(intRowCtr + 1, 1, rsProdAtrb.Tables(0).DefaultView.Item(intRowCtr).Item("Prod_Attb_Name"))
                    flxProductAttributes.set_TextMatrix(intRowCtr + 1, 2, rsProdAtrb.Tables(0).DefaultView.Item(intRowCtr).Item("Prod_Attb_ID"))
                Next
            End If
            ' Existing selections can only be applied once the attribute rows are in place, so
            ' this call has to come after the loop.
            If mblnEditFlag = True Then
                Call FillExistingSelections()
            End If
        Catch excep As Exception
            Throw New ApplicationException(excep.Message + vbCrLf + Me.GetType().Name + ":" + excep.TargetSite.Name)
        End Try
        rsProdAtrb = Nothing
        objBsProdAtrb = Nothing
    End Sub

End Class

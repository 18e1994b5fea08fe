' Builds the product record from the form controls and sends it to the business layer, and checks
' the form before that happens. AddRowtoDataTable fills one product row, the attribute grid rows
' and the combination grid rows into the supplied DataSet. Most of these values are pre-quoted SQL
' literal fragments rather than raw values. It then calls bsProduct.InsertProduct or
' UpdateProduct, depending on mblnAddFlag. ValidateForm runs its checks in a fixed order and stops
' at the first failure. FillExistingSelections copies stored attribute choices into the attribute
' grid, and the remaining handlers give keyboard shortcuts, grid cell entry and unit-of-measure
' copying.
Imports BusServices

Partial Public Class FrmProductMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs dsInsert to already hold tables named "Product", "ProductDetails" and "CombiProducts".
    ''' The product row is built from the "Product" schema and added to the first table. The
    ''' returned string is whatever InsertProduct or UpdateProduct returns.
    ''' </summary>
    Public Function AddRowtoDataTable(ByVal dsInsert As DataSet) As String
        Dim objProduct As New BusServices.bsProduct
        Dim dr, drAttributes, drCombiProducts As DataRow
        Dim RowCount As Integer
        Dim RowCombiProductCount As Integer
        Try

            dr = dsInsert.Tables("Product").NewRow
            ' An empty product ID (a product not yet saved) is passed as an empty string, and the
            ' same rule is applied to the attribute and combination rows below.
            dr("PROD_ID") = IIf(txtProductID.Text = "", "", txtProductID.Text)
            ' Text is trimmed, embedded quotes are doubled and the result is wrapped in quotes,
            ' e.g. O'Neil becomes 'O''Neil'. PROD_CODE comes from txtprod_short_name, the field
            ' ValidateForm checks as the product code.
            dr("PROD_CODE") = "'" & Replace(Trim(txtprod_short_name.Text), "'", "''") & "'"
            dr("PROD_NAME") = "'" & Replace(Trim(txtprod_name.Text), "'", "''") & "'"
            dr("PROD_SHORT_NAME") = "'" & Replace(Trim(txtprodshortCode.Text), "'", "''") & "'"
            dr("COMPOSITE") = "N"
            dr("BATCH_ITEM") = "'" & IIf(chkbatch_item.CheckState = CheckState.Checked, "Y", "N") & "'"
            ' This fixed N is always overwritten further down by the chkScheduled value.
            dr("SCHEDULED") = "N"
            dr("UCP") = "'" & IIf(chkucp.CheckState = CheckState.Checked, "Y", "N") & "'"
            If chkbatch_item.CheckState = CheckState.Checked Then
                ' Shelf life is kept only for batch items. A blank box sends "0", and non-batch
                ' products always get 0.
                dr("PROD_EXP_MONTH") = IIf(txtprod_exp_month.Text <> "", Trim(txtprod_exp_month.Text), "0")
            Else
                dr("PROD_EXP_MONTH") = 0
            End If
            ' A blank identity leaves the column unset. Any text other than the three listed names
            ' maps to "C".
            If Trim(cmbProdIdentity.Text) <> "" Then
                If cmbProdIdentity.Text = "Finished Goods" Then
                    dr("PROD_IDENTITY") = "F"
                ElseIf cmbProdIdentity.Text = "Sample Product" Then
                    dr("PROD_IDENTITY") = "S"
                ElseIf cmbProdIdentity.Text = "Promotional Product" Then
                    dr("PROD_IDENTITY") = "P"
                Else
                    dr("PROD_IDENTITY") = "C"
                End If
            End If
            ' A blank UOM sends the bare word Null, an SQL NULL. Blank SO_UOM and GRA_UOM below
            ' send '' (an empty string literal), and non-batch items get " Null " for the mask.
            dr("UOM") = IIf(txtuom.Text <> "", "'" & Replace(Trim(txtuom.Text), "'", "''") & "'", "Null") & ""
            If chkbatch_item.CheckState = CheckState.Checked Then
                dr("BATCH_MASK") = IIf(cmbBatchMask.Text <> "", "'" & Replace(Trim(cmbBatchMask.Text), "'", "''") & "'", "Null")
            Else
                dr("BATCH_MASK") = " Null "
            End If
            dr("SO_UOM") = IIf(txtSo_UOM.Text <> "", "'" & Replace(Trim(txtSo_UOM.Text), "'", "''") & "'", "''")
            dr("SO_UNITS") = IIf(txtSo_Units.Text <> "", Trim(txtSo_Units.Text), "0")
            dr("GRA_UOM") = IIf(txtgra_Uom.Text <> "", "'" & Replace(Trim(txtgra_Uom.Text), "'", "''") & "'", "''")
            dr("GRA_UNITS") = IIf(txtgra_units.Text <> "", Trim(txtgra_units.Text), "0")
            ' Only WEIGHT goes through Val, so "12kg" becomes 12. The other numeric boxes are
            ' passed on as trimmed text unchanged.
            dr("WEIGHT") = IIf(txtweight.Text <> "", Val(Trim(txtweight.Text)), "0.00")
            dr("VOLUME") = IIf(txtvolume.Text <> "", Trim(txtvolume.Text), "0.00")
            If chkbatch_item.CheckState = CheckState.Checked Then
                dr("PROD_NEAR_EXP_MONTH") = IIf(txtprod_near_exp_month.Text <> "", Trim(txtprod_near_exp_month.Text), "0")
            Else
                dr("PROD_NEAR_EXP_MONTH") = "0"
            End If
            ' Shipper values are fixed quoted literals, not taken from the form.
            dr("SHIPPER_ID") = "'Standard' "
            dr("SHIPPER_UNITS") = "'1' "
            dr("RgaUOM") = IIf(txtRgaUom.Text <> "", "'" & Replace(Trim(txtRgaUom.Text), "'", "''") & "'", "Null")
            dr("RgaUnits") = IIf(txtRgaUnits.Text <> "", Trim(txtRgaUnits.Text), "Null")
            If ChkIsActive.CheckState = CheckState.Checked Then
                dr("ISACTIVE") = " 'Y' "
            Else
                dr("ISACTIVE") = "'N' "
            End If
            dr("PACKS_PER_CARTON") = IIf(txtPacksPerCarton.Text <> "", Trim(txtPacksPerCarton.Text), "0.00")
            dr("CARTON_PER_SHIPPER") = IIf(txtCartonPerShipper.Text <> "", Trim(txtCartonPerShipper.Text), "0.00")
            dr("STCK_MARGIN") = IIf(txtStckMargin.Text <> "", Trim(txtStckMargin.Text), "0.00")
            ' LICENSE and HSNCode are stored trimmed, without the quote wrapping used for the
            ' other text columns.
            dr("LICENSE") = IIf(txtLicenseNo.Text <> "", Trim(txtLicenseNo.Text), "")
            If chkCombiPack.CheckState = CheckState.Checked Then dr("COMBIPACK") = "'Y'" Else dr("COMBIPACK") = "'N'"
            If chkScheduled.CheckState = CheckState.Checked Then dr("SCHEDULED") = "'Y'" Else dr("SCHEDULED") = "'N' "
            dr("HSNCode") = IIf(txtHSNCode.Text <> "", Trim(txtHSNCode.Text), "")
            ' Val of blank or non-numeric text is 0, so "abc" gives 0, while "2.5" is passed
            ' through as the text "2.5".
            dr("RETAIL_CONV_FACTOR") = IIf(Val(txtRetailConvFactor.Text) <> 0, Trim(txtRetailConvFactor.Text), 0)
            dsInsert.Tables(0).Rows.Add(dr)

            ' Grid row 0 is the header, so rows start at 1. An attribute is saved only when both
            ' columns 3 and 4 hold text. Column 2 supplies the attribute ID and column 3 the
            ' analysis ID.
            For RowCount = 1 To flxProductAttributes.Rows - 1
                If Trim(flxProductAttributes.TextMatrix(RowCount, 3)) <> "" And Trim(flxProductAttributes.TextMatrix(RowCount, 4)) <> "" Then
                    drAttributes = dsInsert.Tables("ProductDetails").NewRow
                    drAttributes("Prod_Id") = IIf(txtProductID.Text = "", "", txtProductID.Text)
                    drAttributes("Prod_Anal_ID") = "'" & Replace(Trim(flxProductAttributes.TextMatrix(RowCount, 3)), "'", "''") & "' "
                    drAttributes("PROD_ATTB_ID") = "'" & Replace(Trim(flxProductAttributes.TextMatrix(RowCount, 2)), "'", "''") & "'"
                    dsInsert.Tables("ProductDetails").Rows.Add(drAttributes)
                End If
            Next

            ' A combination row is kept only when column 1 (the component product) is filled.
            ' Columns 4, 5 and 6 are quoted even when they hold numbers.
            For RowCombiProductCount = 1 To FlxProductDetails.Rows - 1
                If Trim(FlxProductDetails.TextMatrix(RowCombiProductCount, 1)) <> "" Then
                    drCombiProducts = dsInsert.Tables("CombiProducts").NewRow
                    drCombiProducts("PROD_ID") = IIf(txtProductID.Text = "", "", txtProductID.Text)
                    drCombiProducts("COMBI_PROD_ID") = "'" & Replace(Trim(FlxProductDetails.TextMatrix(RowCombiProductCount, 1)), "'", "''") & "'"
                    drCombiProducts("Batch_ID") = "'" & Replace(Trim(FlxProductDetails.TextMatrix(RowCombiProductCount, 4)), "'", "''") & "'"
                    drCombiProducts("QTY") = "'" & Replace(Trim(FlxProductDetails.TextMatrix(RowCombiProductCount, 5)), "'", "''") & "'"
                    drCombiProducts("FREE_QTY") = "'" & Replace(Trim(FlxProductDetails.TextMatrix(RowCombiProductCount, 6)), "'", "''") & "'"
                    dsInsert.Tables("CombiProducts").Rows.Add(drCombiProducts)
                End If
            Next

            ' The same DataSet and the same global company, location, LOB, user, login date and IP
            ' values go to both calls. Only mblnAddFlag decides between insert and update.
            If mblnAddFlag = True Then
                AddRowtoDataTable = objProduct.InsertProduct(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, dsInsert, gstrSystemIPAddress)
            Else
                AddRowtoDataTable = objProduct.UpdateProduct(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, dsInsert, gstrSystemIPAddress)
            End If
            objProduct = Nothing
        Catch ex As Exception
            objProduct = Nothing
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' The ASCII control codes map to Ctrl+A (add), Ctrl+S (save), Ctrl+E (edit), Ctrl+F (find) and
    ''' Ctrl+R (cancel). Ctrl+D is matched but does nothing. Add, save and find run only while their
    ''' button is visible, whereas edit and cancel always run.
    ''' </summary>
    Private Sub FrmProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If cmdAdd.Visible = True Then
                cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If cmdFind.Visible = True Then
                cmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 4 Then

        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Starts as False and becomes True only if every check passes. Each failing check shows a
    ''' message, focuses its control when that control is enabled, and exits at once.
    ''' </summary>
    Public Function ValidateForm() As Boolean
        Dim intcnt As Integer
        Dim dsProduct, dsAttribs As DataSet
        Dim objProduct As New BusServices.bsProduct
        Dim blnflag As Boolean
        dsAttribs = New DataSet
        ValidateForm = False
        Try
            With Me
                ' OpenProductDet is given the ID and the name. A return value of exactly 1 is
                ' treated as a duplicate name, and any other count passes.
                intcnt = objProduct.OpenProductDet(Trim(txtProductID.Text), Trim(txtprod_name.Text))
                If intcnt = 1 Then
                    MsgBox("Entered Name already exists", MsgBoxStyle.Information, "Message")
                    If .txtprod_name.Enabled = True Then .txtprod_name.Focus()
                    Exit Function
                End If
                If Trim(.txtprod_short_name.Text) = "" Then
                    MsgBox("Enter Product Code", MsgBoxStyle.Information, "Message")
                    If .txtprod_short_name.Enabled = True Then .txtprod_short_name.Focus()
                    Exit Function
                End If
                ' Code uniqueness is checked only when adding. blnProductExist is a form-level
                ' field, so the result stays visible to other members afterwards.
                If mblnAddFlag = True Then
                    dsProduct = objProduct.OpenProductCheck(Trim(.txtprod_short_name.Text), "")
                    blnProductExist = dsProduct.Tables(0).DefaultView.Count > 0
                    If blnProductExist = True Then
                        MsgBox("Entered Product Code already exists.", MsgBoxStyle.Information)
                        If .txtprod_short_name.Enabled = True Then .txtprod_short_name.Focus()
                        Exit Function
                    End If
                End If
                If Trim(.txtprod_name.Text) = "" Then
                    MsgBox("Enter Product", MsgBoxStyle.Information, "Message")
                    .txtprod_name.Text = ""
                    If .txtprod_name.Enabled = True Then .txtprod_name.Focus()
                    Exit Function
                End If
                If Trim(.txtuom.Text) = "" Then
                    MsgBox("Enter the Unit of Measurment.", MsgBoxStyle.Information, "Message")
                    .txtuom.Text = ""
                    If .txtuom.Enabled = True Then .txtuom.Focus()
                    Exit Function
                End If

                ' SelectedItem is Nothing when the text was typed rather than picked from the
                ' list, so that case is rejected before the blank-text check.
                If cmbProdIdentity.SelectedItem Is Nothing Then
                    MsgBox("Select Product Identity", MsgBoxStyle.Information, "Message")
                    If .cmbProdIdentity.Enabled = True Then .cmbProdIdentity.Focus()
                    Exit Function
                End If
                If Trim(.cmbProdIdentity.Text) = "" Then
                    MsgBox(" Define Product identity", MsgBoxStyle.Information, "Message")
                    If .cmbProdIdentity.Enabled = True Then .cmbProdIdentity.Focus()
                    Exit Function
                End If
                ' Shelf-life rules apply only when gstrMasterAsPerSYTENIA equals "FALSE", ignoring
                ' case, and only for batch items.
                If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                    If .chkbatch_item.CheckState = CheckState.Checked Then
                        If Val(Trim(.txtprod_exp_month.Text)) = 0 Then
                            MsgBox("Enter the Shelf Life of the Product", MsgBoxStyle.Information, "Message")
                            .txtprod_exp_month.ReadOnly = False
                            .txtprod_near_exp_month.ReadOnly = False
                            .txtprod_exp_month.Text = ""
                            If .txtprod_exp_month.Enabled = True Then .txtprod_exp_month.Focus()
                            Exit Function
                        End If
                        ' check for near exp
                        If Val(Trim(.txtprod_exp_month.Text)) <> 0 Then
                            If Val(Trim(.txtprod_near_exp_month.Text)) <> 0 Then
                                ' A near-expiry value of 0 or blank skips this check. Otherwise it
                                ' must be lower than the total, e.g. 24 months with near 6 passes,
                                ' but near 24 fails.
                                If Val(Trim(.txtprod_near_exp_month.Text)) >= Val(Trim(.txtprod_exp_month.Text)) Then
                                    MsgBox("Near Expiry months of the Product should be less than total expiry months", MsgBoxStyle.Information, "Message")
                                    .txtprod_near_exp_month.ReadOnly = False
                                    .txtprod_near_exp_month.Text = ""
                                    If .txtprod_near_exp_month.Enabled = True Then .txtprod_near_exp_month.Focus()
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If

                ' Rows = 1 means the grid has only its header. intcnt is reused here as the row
                ' index. blnflag records whether any row has a product in column 1, and each such
                ' row also needs columns 4, 5 and 6 filled.
                If chkCombiPack.Checked = True Then
                    If FlxProductDetails.Rows = 1 Then
                        MsgBox("Please Enter Product Combination...", MsgBoxStyle.Information, "Message")
                        Exit Function
                    Else
                        For intcnt = 1 To FlxProductDetails.Rows - 1
                            If FlxProductDetails.TextMatrix(intcnt, 1) <> "" Then
                                blnflag = True
                                If FlxProductDetails.TextMatrix(intcnt, 4) = "" Or FlxProductDetails.TextMatrix(intcnt, 5) = "" Or FlxProductDetails.TextMatrix(intcnt, 6) = "" Then
                                    MsgBox("Please Enter Product Combination details...", MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                    If blnflag = False Then
                        MsgBox("Please Enter Product Combination...", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If
                If Trim(.txtHSNCode.Text) = "" Then
                    MsgBox("Enter Product HSN Code", MsgBoxStyle.Information, "Message")
                    .txtHSNCode.Text = ""
                    ' Unlike the other checks, focus is set here without testing Enabled.
                    .txtHSNCode.Focus()
                    Exit Function
                End If


            End With
            ValidateForm = True

            dsProduct = Nothing
            dsAttribs = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Looks up the saved attributes for the current product ID. For each grid row it filters those
    ''' attributes by the ID in column 2, then writes the analysis ID and name into columns 3 and 4.
    ''' Rows with no match keep their existing text.
    ''' </summary>
    Public Sub FillExistingSelections()
        Dim intCnt As Integer
        Dim dsAttributes As DataSet
        Dim objProduct As New bsProduct
        dsAttributes = New DataSet
        Try
            dsAttributes = objProduct.OpenAttributes(Trim(txtProductID.Text))
            If dsAttributes.Tables(0).DefaultView.Count > 0 Then
                For intCnt = 1 To flxProductAttributes.Rows - 1
                    dsAttributes.Tables(0).DefaultView.RowFilter = ""
                    ' Quotes are doubled so an ID containing an apostrophe still forms a valid
                    ' filter expression. The filter is rebuilt on every row.
                    dsAttributes.Tables(0).DefaultView.RowFilter = " Prod_Attb_ID = '" & Replace(Trim(flxProductAttributes.TextMatrix(intCnt, 2)), "'", "''") & "'"
                    If dsAttributes.Tables(0).DefaultView.Count > 0 Then
                        flxProductAttributes.TextMatrix(intCnt, 3) = dsAttributes.Tables(0).DefaultView(0)("Prod_Anal_ID")
                        flxProductAttributes.TextMatrix(intCnt, 4) = dsAttributes.Tables(0).DefaultView(0)("Prod_Anal_Name")
                    End If
                Next
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        ' These lines sit after the Try block, so they run only when no exception was rethrown.
        dsAttributes = Nothing
        objProduct = Nothing
    End Sub

    Private Sub flxProductAttributes_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxProductAttributes.ClickEvent
        ' The cell-entry logic is re-run on click only in add or edit mode.
        If mblnAddFlag = True Or mblnEditFlag = True Then
            Call flxProductAttributes_EnterCell(sender, e)
        End If
    End Sub
    Private Sub flxProductAttributes_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxProductAttributes.Scroll
        ' Scrolling re-runs the same cell-entry logic, again only in add or edit mode.
        If mblnAddFlag = True Or mblnEditFlag = True Then
            Call flxProductAttributes_EnterCell(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Every change to the UOM, including one set from code, overwrites the RGA, sales-order and
    ''' GRA unit names with the same text and resets their unit counts to 1, discarding anything
    ''' typed there before.
    ''' </summary>
    Private Sub txtuom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtuom.TextChanged
        txtRgaUom.Text = txtuom.Text
        txtRgaUnits.Text = 1
        txtSo_UOM.Text = txtuom.Text
        txtSo_Units.Text = 1
        txtgra_Uom.Text = txtuom.Text
        txtgra_units.Text = 1
    End Sub
End Class

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop


Partial Public Class FrmProductMaster
    Inherits System.Windows.Forms.Form
#Region "Variables"

    ''' <summary>
    ''' Column indices of FlxProductDetails: prod_Id=1, PROD_CODE=2, Prod_Name=3, Batch_ID=4, QTY=5,
    ''' FREEQTY=6. Validate_Row uses these numbers as literals, so reordering members changes which
    ''' cells it checks.
    ''' </summary>
    Private Enum FgrProdDetails
        FirstColumn
        prod_Id
        PROD_CODE
        Prod_Name
        Batch_ID
        QTY
        FREEQTY
        LastColumn
    End Enum
    'to enumerate fgrcomposite
    Private Enum fgrCompositeConst
        ''' <summary>
        ''' Starts at 1, so Prod_Name=2, prod_qty=3 and key_column=4.
        ''' </summary>
        prod_Id = 1
        Prod_Name
        prod_qty
        key_column
    End Enum

    ''' <summary>
    ''' Zero-based: AttributeName=1, AttributeID=2, AnalysisID=3, AnalysisName=4, LastColumn=5.
    ''' </summary>
    Private Enum flxProductAttributesConst
        FirstColumn
        AttributeName
        AttributeID
        AnalysisID
        AnalysisName
        LastColumn
    End Enum

    ''' <summary>
    ''' Zero-based: ProductID=1, ProductName=2, Sample=3, ProductCode=4, LastColumn=5.
    ''' </summary>
    Private Enum flxProductListCols
        FirstColumn
        ProductID
        ProductName
        Sample
        ProductCode
        LastColumn
    End Enum

#End Region

#Region " Windows Form Designer generated code "

    Private Sub chkbatch_item_Click(sender As Object, e As System.EventArgs) Handles chkbatch_item.Click
        Try
            ' The expiry fields are only unlocked while adding or editing, but the bisque
            ' highlight on txtprod_exp_month is applied in every mode.
            If chkbatch_item.CheckState = System.Windows.Forms.CheckState.Checked Then
                If mblnAddFlag Or mblnEditFlag Then
                    cmbBatchMask.Enabled = True
                    txtprod_exp_month.ReadOnly = False
                    txtprod_near_exp_month.ReadOnly = False
                    If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                        txtprod_exp_month.Text = 360
                    End If
                End If
                txtprod_exp_month.BackColor = Color.Bisque
            Else
                ' Unticking always clears the batch mask and both expiry months. Unticking and
                ' re-ticking therefore loses the earlier values, unless the 360 default refills
                ' the expiry month.
                cmbBatchMask.Text = ""
                txtprod_exp_month.Text = ""
                txtprod_near_exp_month.Text = ""
                cmbBatchMask.Enabled = False
                cmbBatchMask.BackColor = Color.White
                If mblnAddFlag Or mblnEditFlag Then
                    cmbBatchMask.Enabled = False
                    cmbBatchMask.BackColor = Color.White
                    txtprod_exp_month.ReadOnly = True
                    txtprod_near_exp_month.ReadOnly = True
                End If
                txtprod_exp_month.BackColor = Color.White
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtprod_near_exp_month_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtprod_near_exp_month.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    Private Sub txtprod_exp_month_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtprod_exp_month.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    Private Sub txtweight_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtweight.KeyPress
        AllowNumbersOnly(e)
        ' Passes the position of the typed character inside the current text, or -1 when it is not
        ' there yet. For a '.', this tells CheckDecimalPlaces whether a point already exists.
        CheckDecimalPlaces(e, txtweight.Text.IndexOf(e.KeyChar))
    End Sub

    Private Sub txtCartonPerShipper_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCartonPerShipper.KeyPress
        'lets user type only numbers
        AllowNumbersOnly(e)
        ' Blocks the decimal point after digits are allowed, so only whole counts can be typed.
        DoNotAllowDecimal(e)
    End Sub

    Private Sub txtPacksPerCarton_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPacksPerCarton.KeyPress
        'lets user type only numbers
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    Private Sub CmdEdit_Click(sender As Object, e As System.EventArgs) Handles CmdEdit.Click
        ' Also returns when the button is disabled, so calling this handler directly cannot bypass
        ' the disabled state.
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Dim ObjProduct As New BusServices.bsProduct
        Try
            With Me
                ' An empty txtProductID means no product is loaded. In that case the user gets a
                ' message and no flag or control changes.
                If .txtProductID.Text <> "" Then
                    mblnEditFlag = True
                    ActionState(True)
                    .txtInformation.Text = "Editing"
                    If CInt(chkbatch_item.Checked) = 1 Then
                        chkbatch_item.Enabled = False
                    Else
                        chkbatch_item.Enabled = True
                    End If

                    Me.txtprod_name.Enabled = False
                    ' Three lock levels. In batch and in transactions: only ID, UOM, short name
                    ' and identity open. In batch only: expiry months, ID and short name open.
                    ' Otherwise nearly every field is enabled and made writable. chkbatch_item and
                    ' chkucp stay locked in both batch cases.
                    If ObjProduct.IsProductInbatch(Trim(.txtProductID.Text)) Then
                        If ObjProduct.IsProductInTransact(Trim(.txtProductID.Text)) Then
                            .txtProductID.Enabled = True
                            .txtuom.Enabled = True
                            .txtprod_short_name.Enabled = True
                            .cmbProdIdentity.Enabled = True
                            .chkbatch_item.Enabled = False
                            .chkucp.Enabled = False
                        Else
                            .txtprod_exp_month.Enabled = True
                            .txtprod_near_exp_month.Enabled = True
                            .txtProductID.Enabled = True
                            .txtprod_short_name.Enabled = True
                            .chkbatch_item.Enabled = False
                            .chkucp.Enabled = False
                        End If
                    Else
                        .txtprod_exp_month.Enabled = True
                        .txtprod_exp_month.ReadOnly = False
                        .txtprod_near_exp_month.Enabled = True
                        .txtprod_near_exp_month.ReadOnly = False
                        .txtprod_short_name.Enabled = True
                        .txtprod_short_name.ReadOnly = False
                        .chkbatch_item.Enabled = True
                        .chkucp.Enabled = True
                        .txtuom.Enabled = True
                        .txtuom.ReadOnly = False

                        .txtprod_short_name.Enabled = True
                        .txtprod_name.Enabled = True
                        .txtprod_name.ReadOnly = False
                    End If
                    ' Runs after the branch above, so these expiry settings override what it set.
                    ' In particular, expiry months end up enabled in every case.
                    If .chkbatch_item.Checked = True Then
                        .txtprod_exp_month.Enabled = True
                        .txtprod_near_exp_month.Enabled = True
                        .txtprod_exp_month.ReadOnly = False
                        .txtprod_near_exp_month.ReadOnly = False
                    Else
                        ' When the product is not a batch item, the batch mask is enabled here.
                        ' The expiry boxes are enabled but keep their current ReadOnly state.
                        cmbBatchMask.Enabled = True
                        .txtprod_exp_month.Enabled = True
                        .txtprod_near_exp_month.Enabled = True
                    End If

                    If UCase(gstrProductNameEditable) = "TRUE" Then
                        txtprod_name.Enabled = True
                        txtprod_name.ReadOnly = False
                    End If
                    txtprod_name.Focus()
                    ' Adds one row to fgrComposite each time editing starts.
                    .fgrComposite.Rows = .fgrComposite.Rows + 1
                    FillFlxAttributes()
                    ' Re-enables chkucp unconditionally, after the lock branches above may have
                    ' disabled it.
                    .chkucp.Enabled = True
                    .chkCombiPack.Enabled = True
                    .txtStckMargin.ReadOnly = False
                    .chkScheduled.Enabled = True
                Else
                    MsgBox("Please select a Product to edit.", MsgBoxStyle.Information, "Message")
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Reached on both the success and the error path, because the Catch does not rethrow.
        ObjProduct = Nothing
    End Sub

    Private Sub txtprod_short_name_TextChanged(sender As Object, e As System.EventArgs) Handles txtprod_short_name.TextChanged
        'type captial letters automatically
        TextToUpperCase(txtprod_short_name)
    End Sub

    Private Sub txtuom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtuom.KeyPress

    End Sub

#End Region

#Region " Code for ProductList Flexgrid "

    Private Sub FlxProductDetails_ClickEvent(sender As Object, e As System.EventArgs) Handles FlxProductDetails.ClickEvent
        If mblnAddFlag Or mblnEditFlag Then
            ' Clicks take the same path as a cell change, so the editors are also placed when the
            ' user clicks the current cell.
            Call FlxProductDetails_EnterCell(sender, e)
        End If
    End Sub
    Private Sub FlxProductDetails_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxProductDetails.EnterCell

        Try
            ' Inline editing of FlxProductDetails happens only for combination packs in add or
            ' edit mode. Other clicks leave the grid as plain display.
            If Me.chkCombiPack.Checked = True Then
                If mblnAddFlag Or mblnEditFlag Then
                    If blnIsInEnterCell = True Then
                        ' Order matters. Controls are moved onto the current cell, and the product
                        ' and batch lists are rebuilt, before AssignGridValue receives the grid.
                        HorizontallyAlignAllControlsOnGrid()
                        FillCombiProduct()
                        ProductDetailsGridControl(True)
                        AssignGridValue(sender)
                    End If
                    Me.cmbProdName.Focus()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub FlxProductDetails_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxProductDetails.Scroll
        ' Scrolling moves the cells under the floating editors, so they are re-aligned through the
        ' EnterCell path.
        If mblnAddFlag Or mblnEditFlag Then
            'if in edit mode show the drop down boxes
            Call FlxProductDetails_EnterCell(sender, e)
        End If
    End Sub
    Private Sub cmbProdName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdName.SelectedIndexChanged
        Dim row As Integer
        ' Clearing or resetting the combo raises this with no selection. The early exit leaves the
        ' row's cells untouched.
        If Me.cmbProdName.SelectedItem Is Nothing Then Exit Sub
        row = Me.FlxProductDetails.Row
        ' FillCombiProduct loads this combo with PROD_NAME, PROD_CODE and PROD_ID in that order.
        ' Here COL3, COL1 and COL2 go into the ID, name and code cells of the current row.
        Me.FlxProductDetails.set_TextMatrix(row, FgrProdDetails.prod_Id, Me.cmbProdName.SelectedItem.COL3)
        Me.FlxProductDetails.set_TextMatrix(row, FgrProdDetails.Prod_Name, Me.cmbProdName.SelectedItem.COL1)
        Me.FlxProductDetails.set_TextMatrix(row, FgrProdDetails.PROD_CODE, Me.cmbProdName.SelectedItem.COL2)
    End Sub
    Private Sub CmbBatch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatch.SelectedIndexChanged
        If Me.cmbBatch.SelectedItem Is Nothing Then Exit Sub
        ' Writes the batch name into the Batch_ID column of the current row.
        Me.FlxProductDetails.set_TextMatrix(Me.FlxProductDetails.Row, FgrProdDetails.Batch_ID, Me.cmbBatch.SelectedItem.COL1)
    End Sub
    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        ' Every keystroke rewrites the current row's QTY cell. Val keeps only the leading number,
        ' so "12a" stores 12 and an empty box stores 0.
        Me.FlxProductDetails.set_TextMatrix(Me.FlxProductDetails.Row, FgrProdDetails.QTY, VB.Val(Me.txtQty.Text))
    End Sub

    Private Sub txtFreeQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFreeQty.TextChanged
        ' Same as QTY. An empty box stores 0 in FREEQTY, which passes the free-versus-qty check in
        ' Validate_Row.
        Me.FlxProductDetails.set_TextMatrix(Me.FlxProductDetails.Row, FgrProdDetails.FREEQTY, VB.Val(Me.txtFreeQty.Text))
    End Sub

    ''' <summary>
    ''' Returns False on the first problem found, or on any exception, after showing a message and
    ''' focusing the relevant editor if it is visible. It returns True only when every filled row
    ''' passes.
    ''' </summary>
    Private Function Validate_Row() As Boolean
        Try
            Validate_Row = False
            Dim row, srchrow As Integer
            With Me.FlxProductDetails
                ' Row 0 is the header. With Rows = 4, row runs 0 to 2 and checks grid rows 1 to 3.
                ' Rows whose prod_Id cell is blank are skipped entirely.
                srchrow = 1
                For row = 0 To .Rows - 2
                    'we ignore the last row
                    If Not Trim(.get_TextMatrix(row + 1, 1)) = "" Then
                        'incomplete row
                        If Trim(.get_TextMatrix(row + 1, 2)) = "" Or Trim(.get_TextMatrix(row + 1, 3)) = "" Or Trim(.get_TextMatrix(row + 1, 4)) = "" Or Val(.get_TextMatrix(row + 1, 5)) = 0 Then
                            ' Column 3 holds the product name, which identifies the bad row to the
                            ' user.
                            MsgBox("Incomplete Row in Product Details : " & vbCrLf & " Product Name =  " & Trim(.get_TextMatrix(row + 1, 3)), MsgBoxStyle.Information, "Message")
                            If Me.cmbProdName.Visible Then Me.cmbProdName.Focus()
                            Exit Function
                        End If
                        ' Free quantity must not exceed quantity. For example, QTY 10 with FREEQTY
                        ' 12 fails, while 10 and 10 passes.
                        If Val(.get_TextMatrix(row + 1, 5)) < Val(.get_TextMatrix(row + 1, 6)) Then
                            MsgBox("Free Qty Can't be more than Qty", MsgBoxStyle.Information, "Message")
                            If Me.txtFreeQty.Visible Then Me.txtFreeQty.Focus()
                            Exit Function
                        End If
                        'duplicate product batch 
                        For srchrow = 0 To row - 1
                            'we ignore the last row
                            If Not Trim(.get_TextMatrix(srchrow + 1, 1)) = "" Then
                                ' A duplicate is the same prod_Id and Batch_ID. Each row is
                                ' compared only with the rows above it, so each pair is tested
                                ' once. Grid rows 1 and 3 matching are caught when row = 2 and
                                ' srchrow = 0.
                                If Trim(.get_TextMatrix(srchrow + 1, 1)) = Trim(.get_TextMatrix(row + 1, 1)) And Trim(.get_TextMatrix(srchrow + 1, 4)) = Trim(.get_TextMatrix(row + 1, 4)) Then
                                    MsgBox("Duplicate Product-batch Entry...", MsgBoxStyle.Information, "Message")
                                    If Me.cmbProdName.Visible Then Me.cmbProdName.Focus()
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                Next row
            End With
            Validate_Row = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Private Sub txtFreeQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFreeQty.Validated
        ' Mono validates every control when the form closes, hidden ones too: the box is left only
        ' while it is shown on the grid.
        If Not txtFreeQty.Visible Then Exit Sub
        With Me.FlxProductDetails
            ' Moves on only when all rows are valid and the current row has a product ID.
            If Validate_Row() Then
                If Me.FlxProductDetails.get_TextMatrix(.Row, 1) = "" Then Exit Sub
                ' Appends a fresh row when leaving the last row. For example, Rows = 3 and Row = 2
                ' become Rows = 4 and Row = 3, so entry can continue.
                If Me.FlxProductDetails.Row = .Rows - 1 Then .Rows = .Rows + 1
                .Row = .Row + 1
                If mblnAddFlag Or mblnEditFlag Then
                    If blnIsInEnterCell Then
                        HorizontallyAlignAllControlsOnGrid()
                        FillCombiProduct()
                        ProductDetailsGridControl(True)
                        AssignGridValue(Me.FlxProductDetails)
                    End If
                    Me.cmbProdName.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            ' Setting Col changes the grid's current column as a side effect, so the cell metrics
            ' read next belong to that column.
            flx.Col = EnumValue
            ' The column index stored in Tag is what HorizontallyAlignControlOnGrid later reads to
            ' pick the cell to load. This must run first for each control.
            cntl.Tag = EnumValue
            ' The cell width and left offset are divided by 15 before being applied to the
            ' control, and the offset is measured from the grid's own Left.
            cntl.Width = (flx.CellWidth / 15)
            cntl.Left = flx.Left + (flx.CellLeft / 15)
        Catch ex As Exception
            ' Rethrows with the form type name and failing method name appended, so callers see
            ' one message type.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            ' Places the control over the current row. Its column position comes from the earlier
            ' vertical alignment.
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = (flx.CellHeight / 15)

            If TypeOf Control Is TextBox Then
                Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo selection rather than setting empty text.
                If flx.get_TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.get_TextMatrix(flx.Row, Control.tag) = "" Then
                    Try
                        ' Any failure while unchecking the picker is ignored.
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                Else
                    Control.value = flx.get_TextMatrix(flx.Row, Control.tag)
                End If

            ElseIf TypeOf Control Is CheckBox Then
                ' Only the exact text "Y" ticks the box. Any other value, including lowercase "y",
                ' leaves it unticked.
                Control.Checked = (flx.get_TextMatrix(flx.Row, Control.tag) = "Y")
            End If
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region
    Private Sub FillCombiProduct()
        Dim objProduct As New BusServices.bsProduct
        Dim ObjUtilities As New Utilities.Utilities
        Dim dsdata As New DataSet
        Dim arrColumns() As String
        Try
            ' Both product and batch lists come from one dataset: table 0 for products and the
            ' table named "Batch" for batch names.
            dsdata = objProduct.OpenProduct("%", "%", "", True, True)
            If dsdata.Tables(0).Rows.Count > 0 Then

                Me.cmbProdName.Items.Clear()
                ' The first two columns are visible in the dropdown. The remaining widths are 0,
                ' so the ID column loads but is not shown.
                Me.cmbProdName.ColumnWidth = "300;100;0;0"
                ReDim arrColumns(2)
                arrColumns(0) = "PROD_NAME"
                arrColumns(1) = "PROD_CODE"
                arrColumns(2) = "PROD_ID"

                ObjUtilities.Fill_IBISCombo(Me.cmbProdName, dsdata.Tables(0), arrColumns)
                ' The array is reused with a single column for the batch combo.
                ReDim arrColumns(0)
                arrColumns(0) = "Name"
                'batch name "Name" is the column nmae
                ObjUtilities.Fill_IBISCombo(Me.cmbBatch, dsdata.Tables("Batch"), arrColumns)
            Else
                ' With no products, cmbProdName is emptied and cmbBatch keeps its previous items.
                Me.cmbProdName.Items.Clear()
            End If
            dsdata = Nothing
            objProduct = Nothing
            ObjUtilities = Nothing
        Catch ex As Exception
            ' Errors are swallowed without a message. The combos keep whatever was loaded before
            ' the failure.
            dsdata = Nothing
            objProduct = Nothing
            ObjUtilities = Nothing
        End Try
    End Sub

#Region "txtprodshortCode_TextChanged"
    Private Sub txtprodshortCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprodshortCode.TextChanged
    End Sub

#End Region

#Region "ProductList grid - keypress event"
    Private Sub flxProductList_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxProductList.KeyPressEvent
        ' Rows 1 or fewer means only the header exists, so there is nothing to search.
        If Me.flxProductList.Rows <= 1 Then Exit Sub
        ' Search runs only when viewing. In add or edit mode, keys typed on the list are ignored
        ' here.
        If Not (mblnAddFlag Or mblnEditFlag) Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            ' FlexFind receives the label and the key code. The label's text is the accumulated
            ' search criteria.
            FlexFind(Me.flxProductList, lblSearchCriteria, e.keyAscii)
            ' When the criteria end up empty, the "Search" caption is hidden, while
            ' lblSearchCriteria stays visible.
            If Len(lblSearchCriteria.Text) = 0 Then lblSearch.Visible = False
        End If
    End Sub
#End Region
End Class

Imports BusServices

Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the selection and sends one request row to the order-entry service. For "SOIN" it
    ''' then runs the pending LR, active customer and territory checks before copying the customer's
    ''' settings into the form. Any failed check leaves the customer and the button enabled, so
    ''' another choice can be made. After that it binds the tax form list, locks the customer
    ''' combos, builds a fresh grid for a new order and enables the stock and scheme buttons. Errors
    ''' are shown in a message box, not thrown.
    ''' </summary>
    Private Sub CmdGetProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetProducts.Click
        Dim objDataSet As DataSet
        Dim objWsOrderEntryNew As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Dim dtGetProd As New DataTable
        Dim dsNew As New DataSet
        Dim dsTemp As New DataSet
        Dim drNewRow As DataRow
        Try
            ' Exit Try leaves the Try block but still reaches the cleanup after End Try; once a
            ' load succeeds the button is disabled, so a further click does nothing.
            If CmdGetProducts.Enabled = False Then Exit Try
            If cmbCustLocCode.SelectedItem Is Nothing Then
                If mstrDocType = "SOIN" Then
                    MsgBox("Please Select Customer", MsgBoxStyle.OkOnly)
                Else
                    MsgBox("Please Select Location", MsgBoxStyle.OkOnly)
                End If
                Exit Try
            End If

            ' Request table with one row; every column is a string except LoginDate, so SpPriceYN
            ' is sent as the Boolean's text, e.g. "True" or "False".
            dtGetProd.Columns.Add("LOC_ID")
            dtGetProd.Columns.Add("LOB_ID")
            dtGetProd.Columns.Add("COM_ID")
            dtGetProd.Columns.Add("ProdCatg")
            dtGetProd.Columns.Add("ACC_ID")
            dtGetProd.Columns.Add("DOC_TYPE")
            dtGetProd.Columns.Add("SpPriceYN")
            dtGetProd.Columns.Add("LoginDate", Type.GetType("System.DateTime"))

            drNewRow = dtGetProd.NewRow
            drNewRow("LOC_ID") = gStrLocCode
            drNewRow("DOC_TYPE") = mstrDocType
            ' ACC_ID carries the selected item's value member, not its displayed code.
            drNewRow("ACC_ID") = cmbCustLocCode.SelectedValue
            drNewRow("LOB_ID") = gStrLOBCode
            drNewRow("COM_ID") = gStrCompCode

            ' When no category is chosen, an empty category is sent.
            If cmbProdCatg.SelectedItem Is Nothing Then
                drNewRow("ProdCatg") = ""
            Else
                drNewRow("ProdCatg") = cmbProdCatg.SelectedValue
            End If

            drNewRow("SpPriceYN") = chkSpecialPrice.Checked
            drNewRow("LoginDate") = gStrLoginDate
            dtGetProd.Rows.Add(drNewRow)
            dsNew.Tables.Add(dtGetProd)

            If mstrDocType = "SOIN" Then

                ' Checked before the service call, so no request is made without a required
                ' category; "FIND" mode is exempt.
                If gblnInvProdCategoryRequired = True And _StrMode <> "FIND" Then
                    If cmbProdCatg.SelectedItem Is Nothing Then
                        MsgBox("Please select product category", MsgBoxStyle.OkOnly)
                        Exit Try
                    End If
                End If

                objDataSet = objWsOrderEntryNew.CmdGetProducts_Click(dsNew)
                ' The chosen category is matched against TAXONMRP when tax is by product category,
                ' and otherwise against PROD_ANAL_ID; with no category the filter is cleared and
                ' every product shows.
                If Not cmbProdCatg.SelectedItem Is Nothing Then
                    If UCase(gstrTaxOnProductCategory) = "TRUE" Then
                        mdtProduct.DefaultView.RowFilter = "TAXONMRP = '" & cmbProdCatg.SelectedValue & "'"
                    Else
                        mdtProduct.DefaultView.RowFilter = "PROD_ANAL_ID = '" & cmbProdCatg.SelectedValue & "'"
                    End If
                Else
                    mdtProduct.DefaultView.RowFilter = ""
                End If

                ' Only the first pending row's MSG is shown, however many rows come back.
                If gblnBlockOrderIfLRPending = True Then
                    If objDataSet.Tables("PendingLR").Rows.Count > 0 Then
                        MsgBox("Cannot proceed as invoices are pending for LR updates" & vbCrLf & objDataSet.Tables("PendingLR").Rows(0).Item("MSG"), MsgBoxStyle.OkOnly)
                        Exit Try
                    End If
                End If

                ' Reset first, so a special price table from an earlier fetch never survives a
                ' fetch made without special price.
                mdtInstPrice = Nothing
                If chkSpecialPrice.Checked = True Then
                    mdtInstPrice = New DataTable()
                    mdtInstPrice = objDataSet.Tables("InstPrice").Copy
                End If

                ' Working on a copy lets the row filters below change without touching the
                ' service's data set.
                mdtCustDetails = Nothing
                mdtCustDetails = New DataTable
                mdtCustDetails = objDataSet.Tables("CustDetails").Copy

                ' Example: with rows for division A (active) and division B (inactive) and login
                ' division B, the view is empty and loading stops here.
                mdtCustDetails.DefaultView.RowFilter = "ISACTIVE='Y' and LOB_ID = '" & gStrLOBCode & "'"
                If mdtCustDetails.DefaultView.Count = 0 Then
                    MsgBox("Customer Not Active in Login Division")
                    Exit Try
                End If
                ' Second check: a row for the login division with a non-null MKTH_ANAL_ID counts
                ' as a mapped territory. An unmapped customer is blocked only when
                ' TerritoryMandatoryForLoginDivision is true; otherwise loading continues.
                mdtCustDetails.DefaultView.RowFilter = "LOB_ID = '" & gStrLOBCode & "' and NOT(MKTH_ANAL_ID is null)"

                If mdtCustDetails.DefaultView.Count = 0 And gblnTerritoryMandatoryForLoginDivision = True Then
                    MsgBox("Territory Not Mapped For Customer In Login Division")
                    Exit Try
                End If

                ' Locked only after all checks pass, so the customer and the special-price choice
                ' cannot change under a loaded grid.
                CmdGetProducts.Enabled = False
                chkSpecialPrice.Enabled = False

                ' The active login-division filter is applied again, so the row read is the one
                ' that passed the first check.
                mdtCustDetails.DefaultView.RowFilter = "ISACTIVE='Y' and LOB_ID = '" & gStrLOBCode & "'"
                drNewRow = mdtCustDetails.DefaultView(0).Row
                chkOctroi.Checked = drNewRow.Item("Octroi")
                ' Example: a CASH_DISC of 2.5 ticks the box and stores 2.5, while 0 leaves it
                ' unticked and stores 0.
                chkCashDisc.Checked = IIf(drNewRow.Item("CASH_DISC") > 0, True, False)
                mdblCashDiscPer = drNewRow.Item("CASH_DISC")
                ' IS_SPPRICE can only switch special price on; any other value leaves the user's
                ' choice as it was.
                If drNewRow.Item("IS_SPPRICE") = "Y" Then chkSpecialPrice.Checked = True
                chkSpecialPrice.Enabled = False
                mstrCustTypeID = drNewRow("CUST_TYPE_ID")
                mstrStateID = drNewRow("STATE_ID")
                mstrTaxBase = drNewRow("TAX_BASE")
                mdblMinDispLimit = drNewRow("CUST_MIN_DESP_LIMIT")
                mdblMaxDispLimit = drNewRow("CUST_MAX_INV_LIMIT")

                ' Limits the tax form choices to the customer's tax base.
                mdtStnTypeTaxForm.DefaultView.RowFilter = "TAX_BASE = '" & mstrTaxBase & "'"

                ' This is an exact, case-sensitive match, so a parameter value of "True" does not
                ' call FillDoctors.
                If gstrCustomerBasedDoctor = "TRUE" Then
                    FillDoctors()
                End If
            Else
                ' The non-"SOIN" path skips all customer checks and only replaces the product
                ' list.
                objDataSet = objWsOrderEntryNew.CmdGetProducts_Click(dsNew)
                mdtProduct = Nothing
                mdtProduct = New DataTable()
                mdtProduct = objDataSet.Tables.Item("Product").Copy
            End If

            cmbStnTypeTaxForm.SelectedItem = -1
            cmbStnTypeTaxForm.DataSource = Nothing
            ' ToTable copies the filtered rows, so later changes to the view's filter do not alter
            ' the combo's list.
            cmbStnTypeTaxForm.DataSource = mdtStnTypeTaxForm.DefaultView.ToTable
            cmbStnTypeTaxForm.DisplayMember = "NAME"
            cmbStnTypeTaxForm.ValueMember = "ID"
            ' The customer or location is locked once products load, keeping the grid, the tax
            ' form list and the customer settings in step.
            cmbCustLocCode.Enabled = False
            cmbCustLocName.Enabled = False

            ' The grid is rebuilt from the template only for a new order that can still be saved;
            ' an opened order keeps its grid.
            If txtOrderNo.Tag = "" And CmdSave.Enabled = True Then
                FillOrderDetails(mdtOrdDetTemplate, True)
            End If
            SetNotReadOnlyColumnColor()

            cmdStockStatus.Enabled = True
            cmdSchemeStatus.Enabled = True

        Catch ex As Exception
            ' Errors from the service or from FillOrderDetails end the load with a message and
            ' leave the controls as they were at the point of failure.
            MsgBox(ex.Message)
        End Try
        ' Reached on every path, including the early exits.
        objWsOrderEntryNew = Nothing
        dtGetProd = Nothing
        dsNew = Nothing
        dsTemp = Nothing

    End Sub

    ''' <summary>
    ''' Rebinds dgrdOrder to dtOrder with a hand-built column set. When blnAddEditMode is true,
    ''' product code and name are combo columns over mdtProduct. When it is false, the row's own
    ''' PROD_CODE and PROD_NAME are shown as read-only text, so dtOrder must then hold those
    ''' columns. Most edit rights follow CmdSave.Enabled, so call this after the save button's state
    ''' is set.
    ''' </summary>
    Private Sub FillOrderDetails(ByVal dtOrder As DataTable, ByVal blnAddEditMode As Boolean)
        Dim objException As Exception ' Make local copy of exception object and rethrow it at end of sub. This stops control break on sub

        Try
            Dim chkColSpecialDisc As System.Windows.Forms.DataGridViewCheckBoxColumn
            Dim txtColumn As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim txtColumnProd As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim txtHiddenColumn As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim cmbColumn As System.Windows.Forms.DataGridViewComboBoxColumn
            Dim dtPKColumns(2) As DataColumn

            Dim intIndex As Integer

            ' The grid is unbound and emptied first, so columns from an earlier build do not pile
            ' up with the new ones.
            dgrdOrder.DataSource = Nothing
            dgrdOrder.Columns.Clear()
            For intIndex = dgrdOrder.ColumnCount - 1 To 0 Step -1
                dgrdOrder.Columns.RemoveAt(intIndex)
            Next
            For intIndex = dgrdOrder.RowCount - 1 To 0 Step -1
                dgrdOrder.Rows.RemoveAt(intIndex)
            Next
            dgrdOrder.AutoGenerateColumns = True

            ' These constraints are set on dtOrder itself and stay on it after the call.
            dtOrder.Columns("PROD_ID").AllowDBNull = False
            dtOrder.Columns("QTY").AllowDBNull = False
            dtOrder.Columns("DEL_DATE").AllowDBNull = False
            ' RATE may be empty unless special price is both mandatory and ticked; for example,
            ' mandatory but unticked still allows an empty rate.
            dtOrder.Columns("RATE").AllowDBNull = IIf(gstrISSpPriceMandatory = True And chkSpecialPrice.Checked = True, False, True)
            ' The key is product plus delivery date: the same product twice on one date is
            ' rejected, while the same product on two dates is allowed.
            dtPKColumns(0) = dtOrder.Columns("PROD_ID")
            dtPKColumns(1) = dtOrder.Columns("DEL_DATE")

            dtOrder.PrimaryKey = dtPKColumns

            ' With autogeneration off, binding creates no columns, so only the columns added below
            ' appear.
            dgrdOrder.AutoGenerateColumns = False
            dgrdOrder.DataSource = dtOrder

            If blnAddEditMode = True Then
                ' Both combo columns bind to PROD_ID, so picking a code or a name sets the same
                ' value and the other cell shows the matching product.
                cmbColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
                mdtProduct.DefaultView.Sort = "PROD_CODE"
                ' Each combo gets its own copy, sorted by its display member; after the second one
                ' the view's sort is left at PROD_NAME.
                cmbColumn.DataSource = mdtProduct.DefaultView.ToTable.Copy
                cmbColumn.DisplayMember = "PROD_CODE"
                cmbColumn.ValueMember = "PROD_ID"
                cmbColumn.DataPropertyName = "PROD_ID"

                cmbColumn.Name = "PROD_CODE"
                cmbColumn.HeaderText = "Product Code"
                cmbColumn.Width = 125
                cmbColumn.Visible = True
                cmbColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                ' Product choice is editable only while saving is enabled.
                cmbColumn.ReadOnly = IIf(CmdSave.Enabled = True, False, True)
                dgrdOrder.Columns.Add(cmbColumn)

                cmbColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
                mdtProduct.DefaultView.Sort = "PROD_NAME"
                cmbColumn.DataSource = mdtProduct.DefaultView.ToTable.Copy
                cmbColumn.DisplayMember = "PROD_NAME"
                cmbColumn.ValueMember = "PROD_ID"
                cmbColumn.DataPropertyName = "PROD_ID"
                cmbColumn.HeaderText = "Product Name"
                cmbColumn.Name = "PROD_NAME"
                cmbColumn.Width = 250
                cmbColumn.Visible = True
                cmbColumn.ReadOnly = IIf(CmdSave.Enabled = True, False, True)
                cmbColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                dgrdOrder.Columns.Add(cmbColumn)
                cmbColumn = Nothing

            Else
                txtColumnProd = New System.Windows.Forms.DataGridViewTextBoxColumn
                txtColumnProd.Name = "PROD_CODE"
                txtColumnProd.DataPropertyName = "PROD_CODE"
                txtColumnProd.Visible = True
                txtColumnProd.ReadOnly = True
                txtColumnProd.Width = 125
                dgrdOrder.Columns.Add(txtColumnProd)

                txtColumnProd = New System.Windows.Forms.DataGridViewTextBoxColumn
                txtColumnProd.Name = "PROD_NAME"
                txtColumnProd.DataPropertyName = "PROD_NAME"
                txtColumnProd.Visible = True
                txtColumnProd.ReadOnly = True
                txtColumnProd.Width = 250
                dgrdOrder.Columns.Add(txtColumnProd)

            End If

            ' LOB_ID is carried hidden beside the visible team name.
            txtHiddenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtHiddenColumn.Name = "LOB_ID"
            txtHiddenColumn.DataPropertyName = "LOB_ID"
            txtHiddenColumn.Visible = False
            txtHiddenColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtHiddenColumn)

            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "LOB_NAME"
            txtColumn.DataPropertyName = "LOB_NAME"
            txtColumn.HeaderText = "Team"
            txtColumn.Visible = True
            txtColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtColumn)

            ' Free quantity is editable only when saving is enabled, gstrFreeQtyforInv is true and
            ' the document type is "SOIN".
            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "FREE_QTY"
            txtColumn.HeaderText = "Free Qty"
            txtColumn.DataPropertyName = "FREE_QTY"
            txtColumn.Width = 30
            txtColumn.Visible = True
            txtColumn.ReadOnly = IIf(CmdSave.Enabled = True And gstrFreeQtyforInv = True _
                              And mstrDocType = "SOIN", False, True)
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgrdOrder.Columns.Add(txtColumn)


            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "QTY"
            txtColumn.HeaderText = "Qty"
            txtColumn.DataPropertyName = "QTY"
            txtColumn.Width = 60
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.ReadOnly = IIf(CmdSave.Enabled = True, False, True)
            dgrdOrder.Columns.Add(txtColumn)


            ' Pending quantity, cartons and pack are display-only.
            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "PENDING_QTY"
            txtColumn.HeaderText = "Pend.Qty"
            txtColumn.DataPropertyName = "PENDING_QTY"
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.Width = 60
            txtColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtColumn)

            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "NO_OF_CARTONS"
            txtColumn.HeaderText = "Crtns."
            txtColumn.DataPropertyName = "NO_OF_CARTONS"
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.Width = 60
            txtColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtColumn)

            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "PACKS_PER_CARTON"
            txtColumn.HeaderText = "Pack"
            txtColumn.DataPropertyName = "PACKS_PER_CARTON"
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.Width = 60
            txtColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtColumn)

            ' The delivery date is part of the key, so editing it can clash with another line for
            ' the same product.
            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "DEL_DATE"
            txtColumn.HeaderText = "Deli. Date"
            txtColumn.DataPropertyName = "DEL_DATE"
            txtColumn.Width = 80
            txtColumn.ReadOnly = IIf(CmdSave.Enabled = True, False, True)
            dgrdOrder.Columns.Add(txtColumn)

            ' The near-expiry flag is editable while saving is enabled.
            chkColSpecialDisc = New System.Windows.Forms.DataGridViewCheckBoxColumn
            chkColSpecialDisc.Name = "NEAR_EXP"
            chkColSpecialDisc.HeaderText = "Near Exp."
            chkColSpecialDisc.DataPropertyName = "NEAR_EXP"
            chkColSpecialDisc.Width = 40
            chkColSpecialDisc.ReadOnly = IIf(CmdSave.Enabled = True, False, True)
            dgrdOrder.Columns.Add(chkColSpecialDisc)

            ' Sp. Price is editable only when saving is enabled and special price is ticked, and
            ' either gstrISSpPriceEditable is exactly "TRUE" for "SOIN" or gstrSpecialPriceforStn
            ' is "TRUE" in any case for "SOST". For example, "true" opens it for "SOST" but not
            ' for "SOIN".
            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            txtColumn.Name = "Rate"
            txtColumn.HeaderText = "Sp. Price"
            txtColumn.DataPropertyName = "Rate"
            txtColumn.Width = 60
            txtColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            txtColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            'Facility if special price is manually entered or wants a Proforma invoice
            txtColumn.ReadOnly = IIf(CmdSave.Enabled = True And chkSpecialPrice.Checked = True And _
                                     ((gstrISSpPriceEditable = "TRUE" And mstrDocType = "SOIN") _
                                      Or (UCase(gstrSpecialPriceforStn) = "TRUE" And mstrDocType = "SOST")), _
                                      False, True)

            dgrdOrder.Columns.Add(txtColumn)

            txtColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
            ' The hidden PROD_ID keeps the key column in the grid even when products are shown as
            ' text.
            txtColumn.Name = "PROD_ID"
            txtColumn.DataPropertyName = "PROD_ID"
            txtColumn.Visible = False
            txtColumn.ReadOnly = True
            dgrdOrder.Columns.Add(txtColumn)

            ' The new-row line lets users add order lines; a committed line must still pass the
            ' key and non-null rules set above.
            dgrdOrder.AllowUserToAddRows = True


        Catch ex As Exception
            objException = ex
        End Try

        ' The error is rethrown as an ApplicationException carrying the message, the form's type
        ' name and the name of the method that raised it; the original exception type is not
        ' passed on.
        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & _
             ControlChars.NewLine & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        objException = Nothing
    End Sub

    ''' <summary>
    ''' Reads every screen setting from IbisParameters.xml for the login company, division and
    ''' location. Boolean settings go through CBool, so text that is neither a Boolean nor a number
    ''' raises an error, which is rethrown after the reader is released. The three "SOIN"-only
    ''' settings keep their defaults for other document types, so mstrDocType must be set before
    ''' this runs.
    ''' </summary>
    Private Sub SetParameters()
        Dim objException As Exception ' Make local copy of exception object and rethrow it at end of sub. This stops control break on sub
        Dim objBsMisc As New bsMiscelleanous
        Try
            ' Each flag is True only when its text is TRUE in any case, so a missing one gives
            ' False.
            gblnValidateCustActiveForProdDivision = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "ValidateCustActiveForProdDivision", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            gstrIsProformaInvoice = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                              "gstrIsProformaInvoice", _
                                                              gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            gblnInvProdCategoryRequired = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "gblnInvProdCategoryRequired", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            gblnTerritoryMandatoryForLoginDivision = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "TerritoryMandatoryForLoginDivision", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnTerritoryMandatoryForProdDivision = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                           "TerritoryMandatoryForProdDivision", _
                                                           gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            'to check whether cheque amt in order entry
            gstrChqAmtInOrderEntry = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                         "gstrChqAmtInOrderEntry", _
                                                         gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            'To check whether cheque number is visible
            gblnIsChequeNoVisible = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                         "gblnIsChequeNoVisible", _
                                                         gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            ' The category and tax settings are kept as text; gstrTaxOnProductCategory goes
            ' through CBool later, when a category is chosen in CmdGetProducts_Click.
            gstrCategoryType = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                         "gstrCategoryType", _
                                                         gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrInvProdCategory = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                         "gstrInvProdCategory", _
                                                         gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrTaxOnProductCategory = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                             "gstrTaxOnProductCategory", _
                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' Read only for "SOIN"; otherwise the citywise flag and the pending LR block stay
            ' False, and the cash discount setting stays Nothing.
            If mstrDocType = "SOIN" Then
                gblnCustomerCitywise = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                  "gblnCustomerCitywise", _
                                                                  gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

                gstrCashDiscAtOrderEntry = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                  "gstrCashDiscAtOrderEntry", _
                                                                  gstrFilePath_IbisParameter & "IbisParameters.xml", "")
                gblnBlockOrderIfLRPending = _
                UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                  "gblnBlockOrderIfLRPending", _
                                                                  gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"


            End If

            gstrAllowDecimalInQty = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                               "gstrAllowDecimalInQty", _
                                                               gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowhundredPercentInFreeQty = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                                          "gstrAllowhundredPercentInFreeQty", _
                                                                          gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            gstrInstitutionLobs = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                            "gstrInstitutionLobs", _
                                                            gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            gstrLastDayofMonth = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "gstrLastDayOfMonth", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' These two are compared with "TRUE" elsewhere in this form: the first exactly, the
            ' second after UCase.
            gstrISSpPriceEditable = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "gstrISSpPriceEditable", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrSpecialPriceforStn = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "gstrSpecialPriceforStn", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            ' Decides whether RATE may be null in the grid when special price is ticked.
            gstrISSpPriceMandatory = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                             "gstrISSpPriceMandatory", _
                                                             gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"


            gstrFreeQtyforInv = UCase(objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                              "gstrFreeQtyforInv", _
                                                              gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            ' Must be exactly "TRUE" for FillDoctors to run after a customer loads.
            gstrCustomerBasedDoctor = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                              "gstrCustomerBasedDoctor", _
                                                              gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrCreditDays = objBsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, _
                                                              "gstrCreditDays", _
                                                              gstrFilePath_IbisParameter & "IbisParameters.xml", "")

        Catch ex As Exception
            objException = ex
        End Try
        ' Released before any rethrow, on both paths.
        objBsMisc = Nothing
        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & _
             ControlChars.NewLine & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        objException = Nothing

    End Sub

    ''' <summary>
    ''' Calls EnableMenus with this form and then disposes it; a failure shows a critical message
    ''' instead of propagating out of the close event.
    ''' </summary>
    Private Sub frmOrderEntryNew_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            EnableMenus(Me)
            Me.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

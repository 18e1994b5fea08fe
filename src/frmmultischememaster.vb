''' <summary>
''' Window for entering, searching and deactivating multi-slab schemes. Lookups cascade from
''' location to customer type to tax base to customer. The slab grid's columns are built once at
''' load and later rebound to an empty or a loaded slab table. Saving turns the header and grid rows
''' into two tables of SQL-literal strings for bsBonusMaster, and deactivation sends a one-row table
''' through UpdateData. The mblnCan* rights flags and the add/edit flags decide which buttons and
''' shortcut keys do anything.
''' </summary>
Public Class FrmMultiSchemeMaster
    ''' <summary>
    ''' Rights flags, passed to SetRightsAndlabels1 at load; each button handler exits early when
    ''' its flag is False, and BrowseState copies the Add and Find rights into button enablement.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Public so it can be set before Load, which passes it to SetRightsAndlabels1.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' True from CmdAdd until the next BrowseState. It keeps ClearForm from wiping the NEW scheme
    ''' number, lets IsDuplicateScheme run its check, and lets CmdSave and AddRowtoDataTable reach
    ''' the insert.
    ''' </summary>
    Dim mblnAddFlag As Boolean
    ''' <summary>
    ''' Edit mode flag read by validateForm and by the list double-click guard; Cancel and declining
    ''' a deactivation set it back to False.
    ''' </summary>
    Dim mblnEditFlag As Boolean
    Dim mblnEnterCell As Boolean
   
    ''' <summary>
    ''' Read and set only in CmdSave: a value of 1 becomes 2 when the save is cancelled or fails
    ''' validation.
    ''' </summary>
    Dim iformState As Integer
    ''' <summary>
    ''' Lower bound for the to-date while mblnEditFlag is set; validateForm rejects an earlier
    ''' to-date.
    ''' </summary>
    Dim dtoldDate As Date

    ''' <summary>
    ''' A location change reloads the customer-type list and clears the customer list and the
    ''' tax-base selection, so a customer picked under the old location cannot stay selected.
    ''' Clearing the location empties the customer types. Errors go to the status box and a message
    ''' box instead of propagating.
    ''' </summary>
    Private Sub cmbLocId_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLocId.SelectedIndexChanged
        Dim DsCustoms As New DataSet
        Dim bsBonus As New BusServices.bsBonusMaster
        Dim ClsUtlObj As New Utilities.Utilities
        Dim strFldName(1) As String
        Try
            If Trim(cmbLocId.Text) <> "" Then
                ' Customer types are fetched by company and line of business only. The chosen
                ' location is not passed, so the list is the same for every location and the call
                ' mostly resets the chain below it.
                DsCustoms = bsBonus.ListCustTypes(gStrCompCode, gStrLOBCode)
                cmbCustTypeId.Text = ""
                cmbCustTypeId.Items.Clear()
                cmbAccName.Items.Clear()
                ' Resetting the tax base to no selection raises its SelectedIndexChanged when one
                ' was selected; that handler clears cmbAccName again and, with no tax base chosen,
                ' loads nothing.
                cmbTaxBase.SelectedIndex = -1
                ' KEY_ID is listed second, and cmbCustTypeId.SelectedItem.col2 is what the
                ' customer lookup, the duplicate check and the save send as the customer type.
                strFldName(0) = "CUST_TYPE"
                strFldName(1) = "KEY_ID"

                With ClsUtlObj
                    .Fill_IBISCombo(cmbCustTypeId, DsCustoms, strFldName)
                End With
            Else
                cmbCustTypeId.Text = ""
                cmbCustTypeId.Items.Clear()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' These releases sit after the Try block, so they run on both the success and the error
        ' path.
        DsCustoms = Nothing
        bsBonus = Nothing
        ClsUtlObj = Nothing
    End Sub

    ''' <summary>
    ''' Tax-base choices appear only once both a location and a customer type are picked. Clearing
    ''' the customer type empties the tax-base list, and without a location nothing changes.
    ''' </summary>
    Private Sub cmbCustTypeId_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustTypeId.SelectedIndexChanged
        Try
            If Trim(cmbLocId.Text) <> "" Then
                If cmbCustTypeId.Text <> "" Then
                    'call function to fill tax base
                    Call FillTaxBase()
                Else

                    cmbTaxBase.Text = ""
                    cmbTaxBase.Items.Clear()
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the fixed three-entry tax-base list in memory instead of querying for it; each row
    ''' holds a display name, a one-letter short name and a numeric id, all as strings. Listdata
    ''' turns the stored letters L, W and O back into these display names, so the names here and
    ''' there must stay identical.
    ''' </summary>
    Private Sub FillTaxBase()
        Dim dsTaxBase As New DataSet
        Dim dtTaxBase As DataTable
        dtTaxBase = dsTaxBase.Tables.Add("TaxBase")

        Dim ClsUtlObj As New Utilities.Utilities
        Dim strFldName(2) As String
        Try
            With dtTaxBase
                .Columns.Add("TAX_NAME", Type.GetType("System.String"))
                ' Empty-string defaults keep unset cells from holding DBNull.
                .Columns("TAX_NAME").DefaultValue = ""
                .Columns.Add("TAX_SHORT_NAME", Type.GetType("System.String"))
                .Columns("TAX_SHORT_NAME").DefaultValue = ""
                .Columns.Add("TAX_ID", Type.GetType("System.String"))
                .Columns("TAX_ID").DefaultValue = ""


            End With
            'Local
            Dim row0 As DataRow
            row0 = dsTaxBase.Tables(0).NewRow()
            row0.Item("TAX_NAME") = "Local"
            row0.Item("TAX_SHORT_NAME") = "L"
            row0.Item("TAX_ID") = "0"
            dsTaxBase.Tables(0).Rows.Add(row0)

            'With In State
            Dim row1 As DataRow
            row1 = dsTaxBase.Tables(0).NewRow()
            row1.Item("TAX_NAME") = "With-In State"
            row1.Item("TAX_SHORT_NAME") = "W"
            row1.Item("TAX_ID") = "1"
            dsTaxBase.Tables(0).Rows.Add(row1)

            'Out Side Tax
            Dim row2 As DataRow
            row2 = dsTaxBase.Tables(0).NewRow()
            row2.Item("TAX_NAME") = "Outside"
            row2.Item("TAX_SHORT_NAME") = "O"
            row2.Item("TAX_ID") = "2"
            dsTaxBase.Tables(0).Rows.Add(row2)


            ' Clearing first keeps repeated customer-type changes from stacking duplicate entries.
            cmbTaxBase.Items.Clear()
            ' Field order matters: TAX_SHORT_NAME is second, and col2 of the selected item is what
            ' gets sent as TAX_BASE, so choosing With-In State stores W.
            strFldName(0) = "TAX_NAME"
            strFldName(1) = "TAX_SHORT_NAME"
            strFldName(2) = "TAX_ID"

            With ClsUtlObj
                .Fill_IBISCombo(cmbTaxBase, dsTaxBase, strFldName)
            End With
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        dtTaxBase = Nothing
        dsTaxBase = Nothing
        ClsUtlObj = Nothing
    End Sub

    ''' <summary>
    ''' The customer list depends on all three filters. Every tax-base change first empties it, then
    ''' reloads it only when location, customer type and tax base each have a selected item and
    ''' non-blank text.
    ''' </summary>
    Private Sub cmbTaxBase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxBase.SelectedIndexChanged
        Dim bsBonus As New BusServices.bsBonusMaster
        Dim ClsUtlObj As New Utilities.Utilities
        Dim DsCustomers As New DataSet
        Dim strFldName(2) As String
        Try
            cmbAccName.Text = ""
            cmbAccName.Items.Clear()
            If IsNothing(cmbLocId.SelectedItem) = False Then
                If IsNothing(cmbCustTypeId.SelectedItem) = False Then
                    If IsNothing(cmbTaxBase.SelectedItem) = False Then
                        If Trim(cmbLocId.Text) <> "" Then
                            If cmbCustTypeId.Text <> "" Then
                                If cmbTaxBase.Text <> "" Then
                                    ' Passes the location id, the customer-type key and the
                                    ' tax-base letter (each the col2 of its combo) to
                                    ' FillCustomers; a customer list for a partial filter is never
                                    ' loaded.
                                    DsCustomers = bsBonus.FillCustomers(gStrLOBCode, gStrCompCode, cmbLocId.SelectedItem.col2, cmbCustTypeId.SelectedItem.col2, cmbTaxBase.SelectedItem.col2)
                                    ' ACC_ID is listed third, matching the col3 read when the
                                    ' account is saved and checked for duplicates.
                                    strFldName(0) = "ACC_NAME"
                                    strFldName(1) = "ACC_CODE"
                                    strFldName(2) = "ACC_ID"
                                    ClsUtlObj.Fill_IBISCombo(cmbAccName, DsCustomers, strFldName)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        bsBonus = Nothing
        DsCustomers = Nothing
        ClsUtlObj = Nothing
    End Sub
    ''' <summary>
    ''' Runs EnableMenus with this form once the form has closed.
    ''' </summary>
    Private Sub FrmMultiSchemeMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Control-key shortcuts: KeyPreview lets the form see keys before the focused control does,
    ''' and KeyChar 1 is Ctrl+A, 19 Ctrl+S, 6 Ctrl+F, 4 Ctrl+D and 18 Ctrl+R. Each target handler
    ''' repeats its own rights and Enabled check, so a shortcut cannot bypass a disabled button;
    ''' Cancel is reached without any check.
    ''' </summary>
    Private Sub FrmMultiSchemeMaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            If CmdDelete.Visible Then CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Startup order matters. The rights flags come first, then FillCombo, which also builds the
    ''' slab grid columns that clearSchemeDetails later looks up by name. After that come the
    ''' active-status choices and the colouring, and finally Cancel puts the form in browse state.
    ''' </summary>
    Private Sub FrmMultiSchemeMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Dim bsBonus As New BusServices.bsBonusMaster

        Try
            ' Passes the menu item and the rights flags; the flags decide button enablement for
            ' the rest of the form's life.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            FillCombo()

            ' These three texts are matched literally elsewhere: PrepareSQL maps Active to Y and
            ' any other text except All to N, CmdDelete compares with InActive, and Listdata sets
            ' them from ISACTIVE.
            With CmbIsActive
                .Items.Clear()
                .Items.Add("Active")
                .Items.Add("InActive")
                .Items.Add("All")
            End With

            SetMandetoryFields()
            ' Browsing starts through the same path as the Cancel button, so a fresh form and a
            ' cancelled one look the same.
            CmdCancel_Click(sender, e)


        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        bsBonus = Nothing
    End Sub

    ''' <summary>
    ''' Puts the form into browse/search mode. It enables the inputs, limits the buttons to Add and
    ''' Find by rights, resets both dates to the login date with their check boxes cleared, hides
    ''' the deactivation date, clears the add/edit flags and then clears the form.
    ''' </summary>
    Private Sub BrowseState()
        'required
        Dim Ctrl_Obj As Object
        Dim strCntlName As String
        Try
            ' Only controls sitting directly on the form are walked, not the ones nested in tab
            ' pages and group boxes; the explicit enables below cover the inputs in use.
            For Each Ctrl_Obj In Me.Controls

                strCntlName = TypeName(Ctrl_Obj)

                Select Case strCntlName

                    Case Is = "TextBox"
                        Ctrl_Obj.Enabled = True


                    Case Is = "IBISComboV3"
                        Ctrl_Obj.Enabled = True


                    Case Is = "IBISComboBox"
                        Ctrl_Obj.Enabled = True


                    Case Is = "IBISLookupCombo"
                        Ctrl_Obj.Enabled = True

                    Case Is = "DTPicker"
                        Ctrl_Obj.Enabled = True

                    Case Is = "MaskEdBox"
                        Ctrl_Obj.Enabled = True

                    Case Is = "OptionButton"
                        Ctrl_Obj.Enabled = True

                    Case Is = "TreeView"
                        Ctrl_Obj.Enabled = True

                    Case Is = "CheckBox"
                        Ctrl_Obj.Enabled = True

                    Case Is = "AxMSFlexGrid"
                        Ctrl_Obj.Enabled = True


                End Select
            Next Ctrl_Obj
            ' Edit, Delete and Save stay off until a search or an add gives them something to act
            ' on.
            CmdAdd.Enabled = mblnCanAdd
            CmdFind.Enabled = mblnCanFind
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = False
            CmdCancel.Enabled = True

            txtInformation.Text = ""
            txtSchemeNo.Enabled = True
            txtSchemeDesc.Enabled = True
            dtfromdate.Enabled = True
            ' gStrLoginDate is assigned to a picker's Value, so it must convert to a Date.
            dtfromdate.Value = gStrLoginDate
            dtuptodate.Enabled = True
            dtuptodate.Value = gStrLoginDate

            cmbProdName.Enabled = True
            ' Both date boxes end up unchecked, so PrepareSQL adds no date filter and validateForm
            ' reports a missing date until the user ticks them.
            dtfromdate.Checked = True
            dtfromdate.Checked = False
            dtuptodate.Checked = True
            dtuptodate.Checked = False
            mskDeactivated.Enabled = False
            mskDeactivated.Visible = False
            lblDeactivate.Visible = False
            ' No active status is chosen, so a search adds no IsActive filter unless the user
            ' picks one.
            CmbIsActive.SelectedIndex = -1
            cmbLocId.Enabled = True
            ' The flags are cleared before ClearForm so the scheme number is wiped as well.
            mblnAddFlag = False
            mblnEditFlag = False
            ClearForm()
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Colours the dates, scheme number and product with Bisque; Listdata uses the same colour for
    ''' a deactivated scheme's date.
    ''' </summary>
    Private Sub SetMandetoryFields()
        dtfromdate.BackColor = Color.Bisque
        dtuptodate.BackColor = Color.Bisque
        txtSchemeNo.BackColor = Color.Bisque
        cmbProdName.BackColor = Color.Bisque
    End Sub

    ''' <summary>
    ''' Loads the product and location lists and builds the slab grid columns. The product DataSet
    ''' feeds both the product combo and the grid's free-product columns, and the DataSet from
    ''' OpenState supplies the empty slab table and the scheme-type choices.
    ''' </summary>
    Private Sub FillCombo()
        Dim DsStates As New DataSet
        Dim DsLocations As New DataSet
        Dim DsProduct As New DataSet
        Dim bsBonus As New BusServices.bsBonusMaster
        Dim ClsUtlObj As New Utilities.Utilities
        Dim strFldName2(1) As String
        Dim strFldName1(1) As String
        Dim strFldName(3) As String
        Try
            DsStates = bsBonus.OpenState()
            ' ProdInfo in this DataSet feeds the free-product grid columns; the same DataSet fills
            ' cmbProdName below.
            DsProduct = bsBonus.OpenProduct(cmbLocId.SelectedValue, "%")

            cmbProdName.Text = ""
            cmbProdName.Items.Clear()
            ' PROD_ID is listed third; the save, the search and the duplicate check read it back
            ' as SelectedItem.col3.
            strFldName(0) = "PROD_NAME"
            strFldName(1) = "PROD_CODE"
            strFldName(2) = "PROD_ID"
            strFldName(3) = ""

            With ClsUtlObj
                .Fill_IBISCombo(cmbProdName, DsProduct, strFldName)
            End With

            ' The location list comes from the login location and company; LOC_ID, listed second,
            ' is read later as col2.
            DsLocations = bsBonus.FillLocations(gStrLocCode, gStrCompCode, "%")
            cmbLocId.Text = ""
            cmbLocId.Items.Clear()
            strFldName2(0) = "LOC_NAME"
            strFldName2(1) = "LOC_ID"
            With ClsUtlObj
                .Fill_IBISCombo(cmbLocId, DsLocations, strFldName2)
            End With
            ' Must run only once: it adds columns to dgSchemeDetails, and a second call would add
            ' a second set with the same names.
            Call fillSchemeDetails(DsStates, DsProduct)


        Catch Ex As Exception

            txtInformation.Text = "ERROR Occured : " & Ex.Message
            ' Besides rethrowing, this leaves the message in the status box.
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        DsStates = Nothing
        bsBonus = Nothing
        ClsUtlObj = Nothing
    End Sub

    ''' <summary>
    ''' Starts a new scheme. The add flag is set before ActionState so ClearForm keeps the number
    ''' field, which is then set to NEW and locked; the status defaults to Active and the details
    ''' tab is shown.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            mblnAddFlag = True
            Call ActionState(False)
            ' TabIndex is the control's tab order; the page itself is switched by SelectedTab
            ' below.
            tabBonus.TabIndex = 0
            txtInformation.Text = "Adding"
            txtSchemeNo.Text = "NEW"
            txtSchemeNo.Enabled = False
            cmbLocId.Text = ""
            dtfromdate.Value = gStrLoginDate
            dtuptodate.Value = gStrLoginDate
            CmbIsActive.Text = "Active"
            CmbIsActive.Enabled = True
            cmbTaxBase.Enabled = True
            cmbAccName.Enabled = True
            cmbCustTypeId.Enabled = True
            cmbLocId.Enabled = True
            cmbProdName.Enabled = True
            tabBonus.SelectedTab = tbDetails

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Add/edit mode: only Save can be pressed, and only with save rights, since bStatus is always
    ''' True. Every input is enabled. With bEdit False (the default, used by Add) the deactivation
    ''' fields are hidden and the form is cleared.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
        Dim bStatus As Boolean = True
        Try
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = bStatus And mblnCanSave

            txtSchemeNo.Enabled = True

            txtSchemeDesc.Enabled = True
            dtfromdate.Enabled = True
            dtuptodate.Enabled = True
            cmbProdName.Enabled = True
            cmbLocId.Enabled = True
            cmbCustTypeId.Enabled = True
            cmbTaxBase.Enabled = True
            cmbAccName.Enabled = True
            mskDeactivated.Enabled = True
            ' Caps the description at 180 characters from the first add onward.
            txtSchemeDesc.MaxLength = 180

            If bEdit = False Then
                lblDeactivate.Visible = False
                mskDeactivated.Visible = False
                Call ClearForm()
            End If
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the header fields and rebinds an empty slab table. The scheme number is kept while
    ''' mblnAddFlag is True, which is how CmdAdd's NEW survives; both dates go back to the login
    ''' date.
    ''' </summary>
    Private Sub ClearForm()

        Try

            If mblnAddFlag = False Then
                txtSchemeNo.Text = ""
            End If
            ' Through clearSchemeDetails, every clear makes an OpenState call to get a fresh empty
            ' slab table.
            Call clearSchemeDetails()
            cmbProdName.Text = ""
            cmbLocId.Text = ""
            cmbLocId.SelectedIndex = -1
            cmbCustTypeId.Text = ""
            cmbCustTypeId.SelectedIndex = -1
            cmbTaxBase.Text = ""
            cmbTaxBase.SelectedIndex = -1
            cmbAccName.Text = ""
            cmbAccName.SelectedIndex = -1
            ' mskDeactivated is shown again only by Listdata or by CmdDelete.
            mskDeactivated.Text = ""
            dtuptodate.Value = gStrLoginDate
            dtfromdate.Value = gStrLoginDate

        Catch Ex As Exception

            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)

        End Try
    End Sub

    Private Sub txtFromslab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        AllowNumbersOnly(e)

    End Sub

    ''' <summary>
    ''' Builds the slab grid once. It binds the grid to the empty SNDHOSCHEMESLAB table and adds
    ''' hand-made columns, since AutoGenerateColumns is off. The rest of the form reads cells by
    ''' column Name, and DataPropertyName ties each column to a field of whatever table is bound
    ''' later, so loaded slab tables must use the same field names.
    ''' </summary>
    Private Sub fillSchemeDetails(ByVal dsSchemetype As DataSet, ByVal Dsfreeprod As DataSet)
        Dim column As DataGridViewComboBoxColumn
        Dim txtcolumn As DataGridViewTextBoxColumn
        Dim chkcolumn As DataGridViewCheckBoxColumn
        dgSchemeDetails.AutoGenerateColumns = False
        dgSchemeDetails.DataSource = dsSchemetype.Tables("SNDHOSCHEMESLAB")

        ' Visible scheme-type picker: it shows REASON_NAME and stores REASON_ID, and that stored
        ' id is what CellValueChanged compares against the S-codes.
        column = New DataGridViewComboBoxColumn()
        column.DataSource = dsSchemetype.Tables("ExsistInfo")
        column.DisplayMember = ("REASON_NAME")
        column.ValueMember = ("REASON_ID")
        column.DataPropertyName = "REASON_ID"
        column.Name = "SCHEMENAME"
        column.HeaderText = "Scheme Type"
        column.Width = 125
        column.DisplayStyleForCurrentCellOnly = True
        dgSchemeDetails.Columns.Add(column)

        ' Hidden twin bound to the same REASON_ID field. It follows whatever is picked in
        ' SCHEMENAME because both share the bound value, and AddRowtoDataTable reads the slab's
        ' SCHEME_TYPE from it.
        column = New DataGridViewComboBoxColumn()
        column.DataSource = dsSchemetype.Tables("ExsistInfo")
        column.DisplayMember = ("REASON_ID")
        column.ValueMember = ("REASON_ID")
        column.DataPropertyName = "REASON_ID"
        column.HeaderText = "SCHEME CODE"
        column.Name = "SCHEMECODE"
        column.Width = 125

        column.DisplayStyleForCurrentCellOnly = True
        column.Visible = False
        dgSchemeDetails.Columns.Add(column)

        ' The code, name and hidden id columns are all bound to PROD_ID. Choosing a free product
        ' by code or by name sets that one field, and the other two then show the same product;
        ' freeProductID is read on save.
        column = New DataGridViewComboBoxColumn()
        column.DataSource = Dsfreeprod.Tables("ProdInfo")
        column.DisplayMember = ("PROD_CODE")
        column.ValueMember = ("PROD_ID")
        column.DataPropertyName = "PROD_ID"
        column.HeaderText = "Free Product Code"
        column.Name = "freeProductCODE"
        column.Width = 200
        column.DisplayStyleForCurrentCellOnly = True
        dgSchemeDetails.Columns.Add(column)

        column = New DataGridViewComboBoxColumn()
        column.DataSource = Dsfreeprod.Tables("ProdInfo")
        column.DisplayMember = ("PROD_NAME")
        column.ValueMember = ("PROD_ID")
        column.DataPropertyName = "PROD_ID"
        column.HeaderText = "Free Product Name"
        column.Name = "freeProductName"
        column.Width = 200
        column.DisplayStyleForCurrentCellOnly = True
        dgSchemeDetails.Columns.Add(column)

        column = New DataGridViewComboBoxColumn()
        column.DataSource = Dsfreeprod.Tables("ProdInfo")
        column.DisplayMember = ("PROD_ID")
        column.ValueMember = ("PROD_ID")
        column.DataPropertyName = "PROD_ID"
        column.HeaderText = "FREE PRODUCT ID"
        column.Name = "freeProductID"
        column.Width = 125
        column.Visible = False
        column.DisplayStyleForCurrentCellOnly = True
        dgSchemeDetails.Columns.Add(column)

        ' The four numeric columns are plain text boxes whose contents CellLeave defaults and
        ' IsProperSlab checks; clearSchemeDetails sets their header texts.
        txtcolumn = New DataGridViewTextBoxColumn()
        txtcolumn.Name = "FromSlab"
        txtcolumn.DataPropertyName = "FROM_SLAB"
        txtcolumn.Width = 60
        dgSchemeDetails.Columns.Add(txtcolumn)

        txtcolumn = New DataGridViewTextBoxColumn()
        txtcolumn.Name = "UPTOSlab"
        txtcolumn.DataPropertyName = "UPTO_SLAB"
        txtcolumn.Width = 60
        dgSchemeDetails.Columns.Add(txtcolumn)

        txtcolumn = New DataGridViewTextBoxColumn()
        txtcolumn.Name = "BASEValue"
        txtcolumn.DataPropertyName = "BASE_VALUE"
        txtcolumn.Width = 70
        dgSchemeDetails.Columns.Add(txtcolumn)

        txtcolumn = New DataGridViewTextBoxColumn()
        txtcolumn.Name = "FreeValue"
        txtcolumn.DataPropertyName = "FREE_VALUE"
        txtcolumn.Width = 60
        dgSchemeDetails.Columns.Add(txtcolumn)

        ' Bound to IS_EXCLUSIVE; a DBNull value is saved as N.
        chkcolumn = New DataGridViewCheckBoxColumn()
        chkcolumn.Name = "IsExlusive"
        chkcolumn.DataPropertyName = "IS_EXCLUSIVE"
        chkcolumn.HeaderText = "IsExlusive"
        chkcolumn.Width = 60
        dgSchemeDetails.Columns.Add(chkcolumn)

    End Sub

    ''' <summary>
    ''' Saves a new scheme. Yes validates, packs and inserts, then shows the back end's message. No
    ''' falls through to Cancel and discards the entries, while Cancel keeps them. A validation
    ''' failure also keeps the entries, since it exits before the reset.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        Dim strFields As String
        Dim DSSave As DataSet
        Dim strMsg As String
        Dim bChkfmValidate As Boolean


        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub

        ' The save is refused outright when isSystemDateFormatDDMMYYYY(False) returns False.
        If Not isSystemDateFormatDDMMYYYY(False) Then
            Exit Sub
        End If
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")

                Case MsgBoxResult.Cancel
                    If iformState = 1 Then iformState = 2 '###
                    Exit Sub

                Case MsgBoxResult.Yes
                    If mblnAddFlag = True Then
                        If validateForm() = False Then
                            If iformState = 1 Then iformState = 2
                            Exit Sub
                        End If
                        DSSave = New DataSet
                        ' GetDataset builds both tables, performs the insert and returns the back
                        ' end's message text.
                        strFields = GetDataset(DSSave)
                    Else
                    End If


                    If mblnAddFlag = True Then
                        ' A reply starting with ERR is shown as an error, anything else as
                        ' information.
                        If Mid(strFields, 1, 3) = "ERR" Then
                            MsgBox(strFields, MsgBoxStyle.Critical, "Message")
                        Else
                            MsgBox(strFields, MsgBoxStyle.Information, "Message")

                        End If
                    End If
            End Select

            ' Reached after Yes or No, so the form resets to browse state whatever the insert
            ' reported.
            Call CmdCancel_Click(sender, e)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure with a message: date boxes ticked,
    ''' product chosen, date text present and valid, and to-date not before from-date. In edit mode
    ''' the to-date also must not be before dtoldDate. Then come the slab rows and the duplicate
    ''' check against stored schemes; only passing all of them returns True.
    ''' </summary>
    Public Function validateForm() As Boolean
        Dim strMsg As String
        Dim bsMisc As New BusServices.bsMiscelleanous
        Dim strIbisPath As String = (gstrFilePath_IbisParameter + "IbisParameters.xml")
        Try
            strMsg = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsInstMandatoryOnScheme", strIbisPath, "")

            ' Starts from False so every Exit Function below reports failure.
            validateForm = False

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If dtfromdate.Checked = False Then
                    MsgBox("Enter From Date.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If dtuptodate.Checked = False Then
                    MsgBox("Enter To Date.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                ' An actual list entry is needed, because the later steps read SelectedItem.col3.
                If cmbProdName.SelectedItem Is Nothing Then
                    MsgBox("Enter Product Name.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If Trim(dtfromdate.Text) = "" Then
                    MsgBox("Enter From Date.", MsgBoxStyle.Information, "Message")
                    If dtfromdate.Enabled = True Then dtfromdate.Focus()
                    Exit Function
                End If
            End If

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If (Trim(dtfromdate.Text) <> "") Then
                    If IsDate(dtfromdate.Value) = False Then
                        MsgBox("Enter Valid From Date.", MsgBoxStyle.Information, "Message")
                        If dtfromdate.Enabled = True Then dtfromdate.Focus()
                        Exit Function
                    End If
                End If
            End If
            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If Trim(dtuptodate.Text) = "" Then
                    MsgBox("Enter To Date.", MsgBoxStyle.Information, "Message")
                    If dtuptodate.Enabled = True Then dtuptodate.Focus()
                    Exit Function
                End If
            End If
            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If (Trim(dtuptodate.Text) <> "") Then
                    If IsDate(dtuptodate.Value) = False Then
                        MsgBox("Enter Valid Upto Date.", MsgBoxStyle.Information, "Message")
                        If dtuptodate.Enabled = True Then dtuptodate.Focus()
                        Exit Function
                    End If
                End If
            End If

            If (mblnAddFlag = True Or mblnEditFlag = True) Then
                If IsDate(dtfromdate.Text) Then
                    If IsDate(dtuptodate.Value) Then
                        If Trim(dtfromdate.Text) <> "" And Trim(dtuptodate.Text) <> "" Then
                            ' Equal dates pass, so the same day in both pickers makes a one-day
                            ' scheme.
                            If CDate(Trim(dtuptodate.Value)) < CDate(Trim(dtfromdate.Value)) Then
                                MsgBox("ToDate should be greater or equal to FromDate.", MsgBoxStyle.Information, "Message")
                                If dtuptodate.Enabled = True Then dtuptodate.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
            If (mblnEditFlag = True) Then
                ' The comparison uses the picker's Value, so its check box state plays no part
                ' here.
                If CDate(Trim(dtuptodate.Value)) < dtoldDate Then
                    MsgBox("To Date should be greater than or equal to " & dtoldDate, MsgBoxStyle.Information, "Message")
                    dtuptodate.Focus()
                    Exit Function
                End If
            End If

            ' IsProperSlab shows its own message, so none is shown here.
            If IsProperSlab() = False Then
                Exit Function
            End If

            ' Runs only after every local check has passed, so the server is queried only for
            ' otherwise valid input.
            If IsDuplicateScheme() = True Then
                Exit Function
            End If

            validateForm = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        bsMisc = Nothing
    End Function

    ''' <summary>
    ''' Asks the back end whether a scheme with the same product, location, customer type, customer,
    ''' tax base and an overlapping date range exists. The result starts as True, so any early exit
    ''' and any call outside add mode count as a duplicate; only a clean check in add mode sets
    ''' False.
    ''' </summary>
    Public Function IsDuplicateScheme() As Boolean
        Dim prodId As String
        Dim strlocatid As String
        Dim customerTypeID As String
        Dim customerId As String
        Dim taxId As String
        Dim DsDuplicate As DataSet
        Dim DsSchemeType As DataSet
        IsDuplicateScheme = True
        Dim bsbonusmaster As New BusServices.bsBonusMaster
        DsDuplicate = New DataSet
        DsSchemeType = New DataSet
        Try
            If mblnAddFlag = True Then

                If Trim(cmbProdName.Text) <> "" Then
                    ' col3 is PROD_ID in the product combo's field order; blank selections are
                    ' sent as empty strings.
                    prodId = Trim(cmbProdName.SelectedItem.col3)
                Else
                    prodId = ""
                End If
                If Trim(cmbLocId.Text) <> "" Then
                    strlocatid = Trim(cmbLocId.SelectedItem.col2)
                Else
                    strlocatid = ""
                End If
                If Trim(cmbCustTypeId.Text) <> "" Then
                    customerTypeID = Trim(cmbCustTypeId.SelectedItem.col2)
                Else
                    customerTypeID = ""
                End If
                ' Unlike the fields above, the customer and tax base stay Nothing, not empty, when
                ' none is chosen.
                If Trim(cmbAccName.Text) <> "" Then
                    customerId = Trim(cmbAccName.SelectedItem.col3)
                End If

                If Trim(cmbTaxBase.Text) <> "" Then
                    taxId = Trim(cmbTaxBase.SelectedItem.col2)
                End If

                ' Dates go as quoted MM/dd/yyyy literals, the same form used throughout for SQL
                ' text.
                DsDuplicate = bsbonusmaster.CheckSchemeExists("'" & (dtfromdate.Value).ToString("MM/dd/yyyy") & "'", prodId, strlocatid, customerId, customerTypeID, taxId, "'" & (dtuptodate.Value).ToString("MM/dd/yyyy") & "'")
                ' Any row means a conflict, and the first row's SCHEME_NO is named in the message.
                If DsDuplicate.Tables(0).DefaultView.Count > 0 Then
                    MsgBox("Dulicte Scheme: Scheme Conflict with scheme No " & DsDuplicate.Tables(0).Rows(0)("SCHEME_NO"))
                    Exit Function
                End If
                IsDuplicateScheme = False
            End If
            DsDuplicate = Nothing
            DsSchemeType = Nothing
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Validates every filled slab row. The grid's last row is its empty new-row line, so a grid
    ''' holding only that row has no slabs. Each other row needs all amounts numeric, From and Upto
    ''' above zero and Upto strictly above From. Where Base is editable it must also be above zero
    ''' and below Upto. Row numbers in the messages start at 0.
    ''' </summary>
    Private Function IsProperSlab() As Boolean
        Dim totalAmount As Double = 0
        Dim i As Integer
        Try
            IsProperSlab = True

            With dgSchemeDetails
                For i = 0 To .Rows.Count - 1
                    ' The new-row line is skipped; only when it is also the first row (i = 0) does
                    ' the check fail for lack of slabs.
                    If (i = .Rows.Count - 1) Then
                        If i = 0 Then

                            MsgBox("Please enter the Slab Details.", MsgBoxStyle.Information, "Message")
                            IsProperSlab = False
                        Else
                            IsProperSlab = True
                        End If

                    Else
                        If ((.Item("SCHEMENAME", i).Value Is Nothing) = False Or (.Item("freeProductName", i).Value.ToString() Is Nothing) = False Or (.Item("FromSlab", i).Value.ToString() Is Nothing) = False Or (.Item("UPTOSlab", i).Value.ToString() Is Nothing) = False Or (.Item("BASEValue", i).Value.ToString() Is Nothing) = False Or (.Item("FreeValue", i).Value.ToString() Is Nothing) = False) Then
                            ' Numeric checks come before the size checks, so Val below always
                            ' reads numeric text.
                            If IsNumeric(.Item("FromSlab", i).Value) = False Then
                                MsgBox("From Slab  Should be number for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            If IsNumeric(.Item("UPTOSlab", i).Value) = False Then
                                MsgBox("UPTO Slab  Should be number for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            ' The base checks apply only when CellValueChanged left BASEValue
                            ' editable; scheme types that lock it skip them.
                            If .Item("BASEValue", i).ReadOnly = False Then
                                If IsNumeric(.Item("BASEValue", i).Value) = False Then
                                    MsgBox("BASE Value  Should be number for the row: " & i, MsgBoxStyle.Information, "Message")
                                    IsProperSlab = False
                                    Exit Function
                                End If
                            End If
                            If IsNumeric(.Item("FreeValue", i).Value) = False Then
                                MsgBox("Free Value  Should be number for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            ' Zero or negative From Slab is rejected; blanks that CellLeave turned
                            ' into 0 end up here.
                            If (Val(.Item("FromSlab", i).Value) < 0 Or Val(.Item("FromSlab", i).Value) = 0) Then
                                MsgBox("From Slab  Should be greater then zero for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            If (Val(.Item("UPTOSlab", i).Value) < 0 Or Val(.Item("UPTOSlab", i).Value) = 0) Then
                                MsgBox("UPTO Slab  Should be greater then zero for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            If .Item("BASEValue", i).ReadOnly = False Then
                                If (Val(.Item("BASEValue", i).Value) < 0 Or Val(.Item("BASEValue", i).Value) = 0) Then
                                    MsgBox("BASE Value  Should be greater then zero for the row: " & i, MsgBoxStyle.Information, "Message")
                                    IsProperSlab = False
                                    Exit Function
                                End If
                            End If
                            ' Worked example: From 10, Upto 50, Base 20 passes. Upto 5 with From
                            ' 10 fails here, Upto 10 with From 10 fails the equality check below,
                            ' and Base 50 with Upto 50 fails the last check because Base must be
                            ' strictly below Upto.
                            If Val(.Item("UPTOSlab", i).Value) < Val(.Item("FromSlab", i).Value) Then
                                MsgBox("UpTo Slab amount Should be greater than From Slab amount for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            If Val(.Item("UPTOSlab", i).Value) = Val(.Item("FromSlab", i).Value) Then
                                MsgBox("From Slab & UpTo Slab amount should not equal for the row: " & i, MsgBoxStyle.Information, "Message")
                                IsProperSlab = False
                                Exit Function
                            End If
                            If .Item("BASEValue", i).ReadOnly = False Then
                                If (Val(.Item("BASEValue", i).Value) > Val(.Item("UPTOSlab", i).Value) Or Val(.Item("BASEValue", i).Value) = Val(.Item("UPTOSlab", i).Value)) Then
                                    MsgBox("Base Value should be Less than UpTo Slab Amount for the row: " & i, MsgBoxStyle.Information, "Message")
                                    IsProperSlab = False
                                    Exit Function
                                End If

                            End If
                        Else
                            ' A row that reaches this branch gets the same no-slab message.
                            MsgBox("Please enter the Slab Details.", MsgBoxStyle.Information, "Message")
                            IsProperSlab = False
                            Exit Function
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds the two in-memory tables the insert expects, Scheme for the header and SchemeSlab for
    ''' the rows. It adds them to dstinsert, passes it to AddRowtoDataTable and returns that
    ''' method's message. dstinsert must not already hold tables with these names, because adding a
    ''' duplicate table name throws.
    ''' </summary>
    Public Function GetDataset(ByVal dstinsert As DataSet) As String
        Dim tblScheme As New DataTable
        Dim tblSchemeSlab As New DataTable
        Dim StrInsert As String
        Try
            With tblScheme.Columns
                .Add("SCEHME_NO", Type.GetType("System.String"))
                .Add("FROM_DT", Type.GetType("System.String"))
                .Add("UPTO_DT", Type.GetType("System.String"))
                .Add("SCHEME_TYPE", Type.GetType("System.String"))
                .Add("PROD_ID", Type.GetType("System.String"))
                .Add("FREE_PROD_ID", Type.GetType("System.String"))
                .Add("SCHEME_DISC", Type.GetType("System.String"))
                .Add("SCHEME_MULTIPLE", Type.GetType("System.String"))
                .Add("SCHEME_BASE_DT", Type.GetType("System.String"))
                .Add("TO_DT", Type.GetType("System.String"))
                .Add("ISACTIVE", Type.GetType("System.String"))
                .Add("DEACTIVATEDFROM", Type.GetType("System.String"))
                .Add("DEACTIVATEDON", Type.GetType("System.String"))
                .Add("LOC_ID", Type.GetType("System.String"))
                .Add("CUST_TYPE_ID", Type.GetType("System.String"))
                .Add("TAX_BASE", Type.GetType("System.String"))
                .Add("ACC_ID", Type.GetType("System.String"))
                .Add("IS_EXCLUSIVE", Type.GetType("System.String"))
                .Add("ISORDERBASED", Type.GetType("System.String"))
                .Add("INST_ID", Type.GetType("System.String"))
                ' INV_VALUE is the only non-string column; every other value is carried as literal
                ' SQL text.
                .Add("INV_VALUE", Type.GetType("System.Double"))

            End With
            tblScheme.TableName = "Scheme"

            dstinsert.Tables.Add(tblScheme)

            With tblSchemeSlab.Columns
                .Add("SCHEME_NO", Type.GetType("System.String"))
                .Add("FROM_SLAB", Type.GetType("System.String"))
                .Add("UPTO_SLAB", Type.GetType("System.String"))
                .Add("BASE_VALUE", Type.GetType("System.String"))
                .Add("FREE_VALUE", Type.GetType("System.String"))
                .Add("DISC_RATE", Type.GetType("System.String"))
                .Add("DISC_RATE_BASE", Type.GetType("System.String"))
                .Add("DISC_PRICE", Type.GetType("System.String"))
                .Add("PACK_MULTIPLE", Type.GetType("System.String"))
                .Add("SCHEME_TYPE", Type.GetType("System.String"))
                .Add("FREE_PROD_ID", Type.GetType("System.String"))
                .Add("IS_EXCLUSIVE", Type.GetType("System.String"))
            End With
            tblSchemeSlab.TableName = "SchemeSlab"

            dstinsert.Tables.Add(tblSchemeSlab)
            ' The insert itself happens inside this call, not in CmdSave.
            StrInsert = AddRowtoDataTable(dstinsert)

        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        tblScheme = Nothing
        tblSchemeSlab = Nothing
        Return StrInsert
    End Function

    ''' <summary>
    ''' Fills one header row from the controls and one slab row for each grid row with a non-zero
    ''' From Slab, then in add mode calls InsertQuickInvSchemes with the session globals and returns
    ''' its message. Text values are stored ready for SQL: quoted with single quotes doubled, or the
    ''' word NULL when absent.
    ''' </summary>
    Public Function AddRowtoDataTable(ByVal dsInsert As DataSet) As String
        Dim objRow As DataRow
        Dim objSlabRow As DataRow
        Dim bsbonusmaster As New BusServices.bsBonusMaster
        Dim i As Integer
        Dim result As Boolean

        Dim inserSQL As String

        Try
            objRow = dsInsert.Tables("Scheme").NewRow

            ' Dates are formatted month first whatever the system format, and wrapped in quotes as
            ' SQL text.
            objRow("FROM_DT") = "'" & Format(dtfromdate.Value, "MM/dd/yyyy") & "'"
            objRow("UPTO_DT") = "'" & Format(dtuptodate.Value, "MM/dd/yyyy") & "'"

            ' The header's scheme type is NULL, and its FREE_PROD_ID repeats the main product id;
            ' the real scheme types and free products travel with the slabs.
            objRow("SCHEME_TYPE") = "NULL"

            If cmbProdName.Text <> "" Then
                objRow("PROD_ID") = cmbProdName.SelectedItem.col3
            Else
                objRow("PROD_ID") = "NULL"
            End If


            If cmbProdName.Text <> "" Then
                objRow("FREE_PROD_ID") = cmbProdName.SelectedItem.col3
            Else
                objRow("FREE_PROD_ID") = "NULL"
            End If


            If txtSchemeDesc.Text <> "" Then
                ' Doubling quotes turns a description such as Winter's Offer into 'Winter''s
                ' Offer'.
                objRow("SCHEME_DISC") = "'" & Replace(txtSchemeDesc.Text, "'", "''") & "'"
            Else
                objRow("SCHEME_DISC") = "NULL"
            End If

            ' Fixed header values: multiple N, base type D, active Y, not order based, no
            ' institution, zero invoice value.
            objRow("SCHEME_MULTIPLE") = "N"
            objRow("SCHEME_BASE_DT") = "D"
            ' TO_DT repeats the to-date, and becomes two bare quotes if the picker's text is
            ' empty.
            objRow("TO_DT") = "'" & IIf(dtuptodate.Text <> "", Format(dtuptodate.Value, "MM/dd/yyyy"), "") & "'"
            objRow("ISACTIVE") = "Y"
            ' A DataTable column lookup falls back to a case-insensitive match, so DeactivatedFrom
            ' lands in DEACTIVATEDFROM.
            objRow("DeactivatedFrom") = "NULL"
            objRow("DeactivatedOn") = "NULL"

            If cmbLocId.Text <> "" Then
                ' The ids come from the same combo columns the duplicate check used, so the saved
                ' row matches what was checked.
                objRow("LOC_ID") = cmbLocId.SelectedItem.col2
            Else
                objRow("LOC_ID") = "NULL"
            End If
            If cmbCustTypeId.Text <> "" Then
                objRow("CUST_TYPE_ID") = cmbCustTypeId.SelectedItem.col2
            Else
                objRow("CUST_TYPE_ID") = "NULL"
            End If
            If cmbAccName.Text <> "" Then
                objRow("ACC_ID") = cmbAccName.SelectedItem.col3
            Else
                objRow("ACC_ID") = "NULL"
            End If
            If cmbTaxBase.Text <> "" Then
                objRow("TAX_BASE") = cmbTaxBase.SelectedItem.col2
            Else
                objRow("TAX_BASE") = "NULL"
            End If
            objRow("IS_EXCLUSIVE") = "NULL"
            objRow("ISORDERBASED") = "N"
            objRow("INST_ID") = "NULL"
            objRow("INV_VALUE") = "0.0000"
            dsInsert.Tables(0).Rows.Add(objRow)

            For i = 0 To dgSchemeDetails.Rows.Count - 1
                ' Rows whose From Slab reads as 0 are skipped; this drops the grid's empty new-row
                ' line and any row that CellLeave defaulted to 0.
                If Val(Trim(dgSchemeDetails.Item("FromSlab", i).Value)) <> 0 Then
                    objSlabRow = dsInsert.Tables("SchemeSlab").NewRow
                    ' Val reads only leading digits, but IsProperSlab has already required numeric
                    ' text.
                    objSlabRow("FROM_SLAB") = Val(Trim(dgSchemeDetails.Item("FromSlab", i).Value))
                    objSlabRow("UPTO_SLAB") = Val(Trim(dgSchemeDetails.Item("UPTOSlab", i).Value))
                    objSlabRow("BASE_VALUE") = Val(Trim(dgSchemeDetails.Item("BASEValue", i).Value))
                    objSlabRow("FREE_VALUE") = Val(Trim(dgSchemeDetails.Item("FreeValue", i).Value))
                    objSlabRow("DISC_RATE") = 0
                    objSlabRow("DISC_RATE_BASE") = "NULL"
                    objSlabRow("DISC_PRICE") = 0
                    ' Taken from the hidden SCHEMECODE twin, which holds the REASON_ID picked in
                    ' SCHEMENAME.
                    objSlabRow("SCHEME_TYPE") = Trim(dgSchemeDetails.Item("SCHEMECODE", i).Value)
                    If Trim(dgSchemeDetails.Item("freeProductID", i).Value.ToString) <> "" Then
                        objSlabRow("FREE_PROD_ID") = Trim(dgSchemeDetails.Item("freeProductID", i).Value)
                    Else
                        objSlabRow("FREE_PROD_ID") = "NULL"
                    End If
                    ' An unticked check box may hold DBNull; DBNull and False both save as N.
                    If Not IsDBNull(dgSchemeDetails.Item("IsExlusive", i).Value) Then
                        If CType(Trim(dgSchemeDetails.Item("IsExlusive", i).Value), Boolean) = True Then
                            objSlabRow("IS_EXCLUSIVE") = "Y"
                        Else
                            objSlabRow("IS_EXCLUSIVE") = "N"
                        End If
                    Else
                        objSlabRow("IS_EXCLUSIVE") = "N"
                    End If
                    dsInsert.Tables("SchemeSlab").Rows.Add(objSlabRow)
                End If

            Next
            If mblnAddFlag = True Then
                ' Sends the whole two-table DataSet; the returned string is what CmdSave shows.
                ' Outside add mode this method returns Nothing.
                inserSQL = bsbonusmaster.InsertQuickInvSchemes(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, dsInsert, gstrSystemName)
            End If

        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        bsbonusmaster = Nothing
        Return inserSQL
    End Function

    ''' <summary>
    ''' Builds the WHERE text for the search. Each filled filter appends a clause ending in AND, and
    ''' the last five characters are cut off at the end. Adding a criterion after another, or
    ''' ticking both dates, sets Condition; without it, and with no scheme number, the search is
    ''' refused. Example: product alone outside HDOF also gets the ISNULL location clause, so
    ''' Condition is set and one criterion suffices. At HDOF that clause is left out and two are
    ''' needed.
    ''' </summary>
    Private Function PrepareSQL() As String
        Dim Condition As Object
        Dim strSql As String
        Try
            With Me
                strSql = ""
                If Trim(.txtSchemeNo.Text) <> "" Then
                    ' The scheme number matches as a substring through LIKE.
                    strSql = strSql & "SndHoScheme.SCHEME_NO LIKE '%" & Replace(Trim(.txtSchemeNo.Text), "'", "''") & "%' AND "
                End If
                If Trim(.cmbProdName.Text) <> "" Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & "SndHoScheme.PROD_ID = '" & Trim(.cmbProdName.SelectedItem.col3) & "' AND "
                End If
                If Trim(.txtSchemeDesc.Text) <> "" Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & "SndHoScheme.Scheme_Desc LIKE '%" & Replace(Trim(.txtSchemeDesc.Text), "'", "''") & "%' AND "
                End If
                ' Blank or All adds no status filter; any other text except Active, such as
                ' InActive, becomes N.
                If .CmbIsActive.Text <> "" And .CmbIsActive.Text <> "All" Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & "SndHoScheme.IsActive = '" & IIf(.CmbIsActive.Text = "Active", "Y", "N") & "' AND "
                End If
                If Not IsNothing(.cmbLocId.SelectedItem) Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & "SndHoScheme.Loc_ID='" & .cmbLocId.SelectedItem.col2 & "' And "
                ElseIf gStrLocCode = "HDOF" Then

                Else
                    If strSql <> "" Then Condition = True
                    ' With no location chosen and a login location other than HDOF, the search is
                    ' limited to the login location, and through ISNULL a scheme with no location
                    ' counts as belonging to it.
                    strSql = strSql & "ISnull(SndHoScheme.Loc_ID,'" & gStrLocCode & "') " & "Like '" & gStrLocCode & "' And "
                End If
                ' With both dates ticked, a scheme matches when its range overlaps the picked one.
                ' With picked days 10 to 20, schemes running 5 to 12 (from date inside), 18 to 25
                ' (to date inside) and 12 to 15 (scheme start inside) are all found.
                If dtfromdate.Checked And dtuptodate.Checked Then
                    Condition = True
                    strSql = strSql & "( ('" & Format(.dtfromdate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                    strSql = strSql & "  ('" & Format(.dtuptodate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                    strSql = strSql & "  (SndHoScheme.FROM_DT between '" & Format(.dtfromdate.Value, "MM/dd/yyyy") & "' and '" & Format(.dtuptodate.Value, "MM/dd/yyyy") & "' ) "
                    strSql = strSql & ") AND "
                ElseIf dtfromdate.Checked Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & " ('" & Format(.dtfromdate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
                ElseIf dtuptodate.Checked Then
                    If strSql <> "" Then Condition = True
                    strSql = strSql & " ('" & Format(.dtuptodate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
                End If
                
                ' A scheme number bypasses the criteria count, since it can narrow the search
                ' alone.
                If Trim(.txtSchemeNo.Text) = "" Then
                    If Not Condition Then
                        If gStrLocCode = "HDOF" Then
                            MsgBox("Please provide atleast 2 criteria for search")
                        Else
                            MsgBox("Please provide atleast 1 criteria for search")
                        End If
                        PrepareSQL = ""
                        Exit Function
                    End If
                End If
                If Trim(strSql) <> "" Then
                    ' LSet to Len minus 5 cuts the trailing " AND " or " And ", so
                    ' "SndHoScheme.PROD_ID = '7' AND " becomes "SndHoScheme.PROD_ID = '7'".
                    strSql = Trim(LSet(strSql, Len(strSql) - 5))
                End If
                PrepareSQL = strSql
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Runs the search. An empty result from PrepareSQL stops it; otherwise OpenBonus returns a
    ''' Count table along with the results. More than 10000 hits is refused, and zero hits clears
    ''' the form. In every case except that refusal the list tab ends up shown; Delete stays off
    ''' until a scheme is opened from the list.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        Dim strFind As String
        Dim DsOpenBonus As DataSet
        Dim bsBonus As BusServices.bsBonusMaster

        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub
        bsBonus = New BusServices.bsBonusMaster
        DsOpenBonus = New DataSet

        Try
            strFind = PrepareSQL()
            If strFind = "" Then
                Exit Sub
            End If
            DsOpenBonus = bsBonus.OpenBonus(gStrCompCode, gStrLOBCode, strFind)
            ' The Count table drives these checks before any rows are displayed.
            If DsOpenBonus.Tables("Count").Rows(0).Item("Count") > 0 Then

                ' Over the limit, the search stops here without filling the list, and the buttons
                ' stay as they were.
                If DsOpenBonus.Tables("Count").Rows(0).Item("Count") > 10000 Then

                    MsgBox("Search is returning more than 10000 items." & vbCrLf & " Please narrow your search")
                    Exit Sub

                End If
                ' Count is removed before display so that only the result tables remain.
                DsOpenBonus.Tables.Remove("Count")
                Call Fillschemelist(DsOpenBonus)
                If txtSchemeDesc.Visible Then txtSchemeDesc.Focus()

                If DsOpenBonus.Tables(0).DefaultView.Count > 0 Then
                    tabBonus.SelectedTab = tbList

                Else
                    tabBonus.SelectedTab = tbDetails
                End If

                ' After a hit, the key search fields stay locked until Cancel.
                txtSchemeNo.Enabled = False
                txtSchemeDesc.Enabled = False
                cmbProdName.Enabled = False

            Else
                Call ClearForm()
                tabBonus.SelectedTab = tbDetails
                txtInformation.Text = " 0 / 0 "
                txtSchemeNo.Enabled = False
            End If
            ' Overrides the tab chosen above, so the list tab ends up selected either way.
            tabBonus.SelectedTab = tbList
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        bsBonus = Nothing
        DsOpenBonus = Nothing

    End Sub
    ''' <summary>
    ''' Binds the list grid to BonusInfo, hides every column except the number, dates, product name
    ''' and product code, and makes every column read-only. Each named column must exist in
    ''' BonusInfo, since the name indexer returns Nothing for a missing one.
    ''' </summary>
    Sub Fillschemelist(ByVal DsOpenBonus As DataSet)
        Dim i As Integer
        dgSchemeList.DataSource = DsOpenBonus.Tables("BonusInfo")
        With dgSchemeList
            ' With no rows the grid is still bound, but its headers stay as generated.
            If .Rows.Count > 0 Then

                .Columns("SCHEME_NO").HeaderText = "Scheme No"
                .Columns("FROM_DT").HeaderText = "From Date"
                .Columns("UPTO_DT").HeaderText = "To Date"
                .Columns("PROD_NAME").HeaderText = "Product Name"
                .Columns("PROD_CODE").HeaderText = "Product Code"
                .Columns("IS_Exclusive").Visible = False
                .Columns("DeactivatedFrom").Visible = False
                .Columns("SCHEME_TYPE").Visible = False
                .Columns("PROD_ID").Visible = False
                .Columns("FREE_PROD_ID").Visible = False
                .Columns("SCHEME_DESC").Visible = False
                .Columns("SCHEME_MULTIPLE").Visible = False
                .Columns("SCHEME_BASE_DT").Visible = False
                .Columns("TO_DT").Visible = False
                .Columns("LOC_ID").Visible = False
                .Columns("ACC_ID").Visible = False
                .Columns("IsActive").Visible = False
                .Columns("CUST_TYPE_ID").Visible = False
                .Columns("TAX_BASE").Visible = False
                .Columns("INV_VALUE").Visible = False
                .Columns("IsOrderBased").Visible = False
                .Columns("Inst_name").Visible = False
                .Columns("inst_id").Visible = False
                .Columns("ACC_NAME").Visible = False
                .Columns("FREE_PROD_CODE").Visible = False
                .Columns("FREE_PROD_NAME").Visible = False
                .Columns("LOC_NAME").Visible = False
                .Columns("SCHEME_NAME").Visible = False
                .Columns("CUST_TYPE").Visible = False

                For i = 0 To .Columns.Count - 1
                    .Columns(i).ReadOnly = True
                Next

            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens a listed scheme, and is ignored while adding or editing. The chosen row's scheme
    ''' number is queried again by exact SCHEME_NO equality rather than LIKE, and the header and
    ''' slabs are shown read-only on the details tab.
    ''' </summary>
    Private Sub dgschemelist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSchemeList.DoubleClick

        Dim DsOpenBonus As DataSet
        Dim bsBonus As New BusServices.bsBonusMaster
        DsOpenBonus = New DataSet
        Dim strFind As String

        If (mblnAddFlag = True Or mblnEditFlag = True) Then Exit Sub


        strFind = ""
        Try
            If dgSchemeList.Rows.Count > 0 Then
                ' The cell lookup by name ignores case, so Scheme_no finds the SCHEME_NO column.
                DsOpenBonus = bsBonus.OpenBonus(gStrCompCode, gStrLOBCode, "SCHEME_NO='" & dgSchemeList.CurrentRow.Cells("Scheme_no").Value & "'")
                ' Count must go before Tables(0) is read, as in CmdFind.
                DsOpenBonus.Tables.Remove("Count")
                If DsOpenBonus.Tables(0).DefaultView.Count > 0 Then
                    Call Listdata(DsOpenBonus)
                    CmdDelete.Enabled = True
                    tabBonus.SelectedTab = tbDetails
                End If
            End If

            ' The fields are locked even when the query returns no rows.
            txtSchemeNo.Enabled = False
            txtSchemeDesc.Enabled = False
            cmbProdName.Enabled = False
            CmbIsActive.Enabled = False
            cmbTaxBase.Enabled = False
            cmbAccName.Enabled = False
            cmbCustTypeId.Enabled = False
            cmbLocId.Enabled = False
            cmbProdName.Enabled = False
            dtfromdate.Enabled = False
            dtuptodate.Enabled = False


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
        bsBonus = Nothing
        DsOpenBonus = Nothing
    End Sub
    ''' <summary>
    ''' Copies one loaded scheme into the header controls and then the slab grid. Combos are set by
    ''' display text, so stored names must match the list entries; TAX_BASE letters L, W and O
    ''' become the names FillTaxBase uses. A deactivated scheme shows its date and keeps Edit off;
    ''' otherwise Edit follows the edit right.
    ''' </summary>
    Private Sub Listdata(ByVal dsDataList As DataSet)
        Dim bEnabled As Boolean = True
        Dim bsBonus As New BusServices.bsBonusMaster
        Dim DsState As New DataSet
        Dim DsProduct As New DataSet

        Dim drBonusinfo As DataRowView
        Try
            DsState = bsBonus.OpenState()
            ' This DataSet and DsState are passed to viewSchemeDetails along with the loaded data.
            DsProduct = bsBonus.OpenProduct(cmbLocId.SelectedValue, "%")

            ' Only the first row of BonusInfo is used.
            drBonusinfo = dsDataList.Tables("BonusInfo").DefaultView(0)
            With drBonusinfo
                txtSchemeNo.Text = IIf(IsDBNull(.Item("Scheme_no")) = False, .Item("Scheme_no"), "")
                txtSchemeDesc.Text = IIf(IsDBNull(.Item("Scheme_Desc")) = False, .Item("Scheme_Desc"), "")
                dtfromdate.Text = IIf(IsDBNull(.Item("FROM_DT")) = False, .Item("FROM_DT"), "")
                dtuptodate.Text = IIf(IsDBNull(.Item("Upto_dt")) = False, .Item("Upto_dt"), "")
                cmbProdName.Text = IIf(IsDBNull(.Item("PROD_Name")) = False, .Item("Prod_name"), "")
                cmbLocId.Text = IIf(IsDBNull(.Item("LOC_NAME")) = False, .Item("LOC_NAME"), "")
                If IsDBNull(.Item("CUST_TYPE")) = False Then
                    cmbCustTypeId.Text = .Item("CUST_TYPE")
                End If
                If IsDBNull(.Item("TAX_BASE")) = False Then
                    If .Item("TAX_BASE") = "O" Then
                        cmbTaxBase.Text = "Outside"
                    ElseIf .Item("TAX_BASE") = "L" Then
                        cmbTaxBase.Text = "Local"
                    ElseIf .Item("TAX_BASE") = "W" Then
                        cmbTaxBase.Text = "With-In State"
                    End If
                End If
                If IsDBNull(.Item("ACC_NAME")) = False Then
                    cmbAccName.Text = .Item("ACC_NAME")
                Else
                    cmbAccName.Text = ""
                End If
                If Trim(cmbAccName.Text) <> "" Then
                    If cmbAccName.Enabled = False Then
                        cmbAccName.Enabled = True
                    End If
                End If

                ' An ISACTIVE value other than Y or N leaves the status combo as it was.
                If .Item("ISACTIVE") = "Y" Then
                    CmbIsActive.Text = "Active"
                ElseIf .Item("ISACTIVE") = "N" Then
                    CmbIsActive.Text = "InActive"
                End If

                ' A stored DEACTIVATEDFROM, which UpdateData writes, shows the date picker and
                ' label with that date.
                If IsDBNull(.Item("DEACTIVATEDFROM")) = False Then
                    mskDeactivated.Visible = True
                    lblDeactivate.Visible = True
                    mskDeactivated.Text = .Item("DEACTIVATEDFROM")
                Else
                    mskDeactivated.Visible = False
                    lblDeactivate.Visible = False
                End If
            End With


            ' A deactivated scheme gets its date in Bisque, and Edit stays disabled.
            If mskDeactivated.Visible Then

                mskDeactivated.BackColor = Color.Bisque
                CmdEdit.Enabled = False
            Else
                mskDeactivated.BackColor = Color.White
                CmdEdit.Enabled = bEnabled And mblnCanEdit
            End If


            ' The loaded slab rows replace the empty table bound at clear time.
            Call viewSchemeDetails(DsState, DsProduct, dsDataList)

            tabBonus.TabIndex = 0
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        bsBonus = Nothing
        DsState = Nothing
        DsProduct = Nothing
    End Sub
    ''' <summary>
    ''' Rebinds the slab grid to the loaded BonusDetailInfo, and the existing hand-made columns pick
    ''' up fields by DataPropertyName. Two values are copied row by row: multiisexclusive Y ticks
    ''' IsExlusive, and multifreeprodid goes into freeProductName. Its value member is the product
    ''' id, so the free product shows by name. Grid row j is taken to be table row j.
    ''' </summary>
    Private Sub viewSchemeDetails(ByVal dsSchemetype As DataSet, ByVal Dsfreeprod As DataSet, ByVal dsDataList As DataSet)
        Dim j As Integer
        dgSchemeDetails.AutoGenerateColumns = False
        dgSchemeDetails.DataSource = dsDataList.Tables("BonusDetailInfo")

        If dgSchemeDetails.Rows.Count > 0 Then
            If dsDataList.Tables("BonusDetailInfo").Rows.Count > 0 Then

                For j = 0 To dsDataList.Tables("BonusDetailInfo").Rows.Count - 1
                    If dsDataList.Tables("BonusDetailInfo").Rows(j)("multiisexclusive").ToString = "Y" Then
                        dgSchemeDetails.Item("IsExlusive", j).Value = True

                    End If
                    ' A missing free product id is written as an empty string rather than left as
                    ' DBNull.
                    If dsDataList.Tables("BonusDetailInfo").Rows(j)("multifreeprodid").ToString = "" Then
                        dgSchemeDetails.Item("freeProductName", j).Value = ""

                    Else
                        dgSchemeDetails.Item("freeProductName", j).Value = dsDataList.Tables("BonusDetailInfo").Rows(j)("multifreeprodid").ToString
                    End If

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deactivates the current scheme rather than deleting it, and refuses one that is already
    ''' inactive. No locks the fields and returns the buttons to browse rights. Yes stamps the login
    ''' date as the deactivation date, calls UpdateData, then resets to browse state with the search
    ''' fields open.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click

        Dim bEnabled As Boolean = True


        If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub

        Try

            ' Compares with the status text Listdata set from ISACTIVE; with no status loaded, the
            ' check passes.
            If CmbIsActive.Text = "InActive" Then
                MsgBox("This Scheme is Already Deactived", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The default button is No, so pressing Enter does not deactivate.
            Select Case MsgBox("Do you want to Deactivate This Scheme ?...", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message")

                Case MsgBoxResult.No

                    ' Declining also ends any edit mode.
                    mblnEditFlag = False
                    lblDeactivate.Visible = False
                    mskDeactivated.Visible = False

                    dtfromdate.Enabled = False
                    dtuptodate.Enabled = False
                    cmbProdName.Enabled = False
                    txtSchemeNo.Enabled = False
                    cmbLocId.Enabled = False
                    cmbCustTypeId.Enabled = False
                    cmbAccName.Enabled = False
                    cmbTaxBase.Enabled = False
                    txtSchemeDesc.Enabled = False


                    CmdSave.Enabled = False
                    CmdAdd.Enabled = bEnabled And mblnCanAdd
                    CmdEdit.Enabled = False
                    CmdFind.Enabled = bEnabled And mblnCanFind
                    CmdDelete.Enabled = True

                Case MsgBoxResult.Yes

                    txtInformation.Text = "Deleting"
                    CmdEdit.Enabled = False
                    CmdDelete.Enabled = False
                    CmdSave.Enabled = False

                    lblDeactivate.Visible = True
                    mskDeactivated.Visible = True


                    dtfromdate.Enabled = False
                    dtuptodate.Enabled = False
                    cmbProdName.Enabled = False
                    txtSchemeNo.Enabled = False
                    cmbLocId.Enabled = False
                    cmbCustTypeId.Enabled = False
                    cmbAccName.Enabled = False
                    cmbTaxBase.Enabled = False
                    txtSchemeDesc.Enabled = False
                    ' UpdateData reads this value, so it must be set before the call.
                    mskDeactivated.Value = gStrLoginDate
                    mskDeactivated.Enabled = False
                    mskDeactivated.BackColor = Color.White
                    ' UpdateData must run before BrowseState, which clears the txtSchemeNo that
                    ' UpdateData sends.
                    Call UpdateData()
                    Call BrowseState()
                    ' The InActive text set by UpdateData is cleared so the next search has no
                    ' status filter.
                    CmbIsActive.Text = ""
                    CmbIsActive.Enabled = True
                    cmbTaxBase.Enabled = True
                    cmbAccName.Enabled = True
                    cmbCustTypeId.Enabled = True
                    cmbLocId.Enabled = True
                    cmbProdName.Enabled = True
                    dtfromdate.Checked = False
                    dtuptodate.Checked = False

            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Sends the deactivation as a one-row table with the quoted scheme number and the deactivation
    ''' date in both date fields, passed to bsBonus.UpdateData with the session globals. A reply
    ''' starting with ERR is shown as an error.
    ''' </summary>
    Private Sub UpdateData()
        Dim tblScheme As New DataTable
        Dim ds As New DataSet
        Dim bsBonus As New BusServices.bsBonusMaster
        Dim strUpdate As String
        Try
            With tblScheme.Columns
                .Add("SCHEME_NO", Type.GetType("System.String"))
                .Add("DEACTIVATEDON", Type.GetType("System.String"))
                .Add("DEACTIVATEDFROM", Type.GetType("System.String"))
            End With
            tblScheme.TableName = "Scheme"

            ds.Tables.Add(tblScheme)
            Dim nrBonus As DataRow
            nrBonus = ds.Tables("Scheme").NewRow
            ' The number is quoted and its quotes doubled because the back end receives SQL text.
            nrBonus("SCHEME_NO") = "'" & Replace(txtSchemeNo.Text, "'", "''") & "'"

            nrBonus("DEACTIVATEDFROM") = "'" & Format(mskDeactivated.Value, "MM/dd/yyyy") & "'"
            nrBonus("DEACTIVATEDON") = "'" & Format(mskDeactivated.Value, "MM/dd/yyyy") & "'"
            ds.Tables(0).Rows.Add(nrBonus)
            ' The combo shows InActive before the call, whatever the back end then reports.
            CmbIsActive.Text = "InActive"
            CmbIsActive.Enabled = False
            ' Uses the same session globals as the insert call.
            strUpdate = bsBonus.UpdateData(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, ds)
            If Mid(strUpdate, 1, 3) = "ERR" Then
                MsgBox(strUpdate, MsgBoxStyle.Critical, "Message")
            Else
                MsgBox(strUpdate, MsgBoxStyle.Information, "Message")
            End If
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
        tblScheme = Nothing
        ds = Nothing

    End Sub

    ''' <summary>
    ''' Returns to browse state. BrowseState resets the buttons and clears the form, the slab grid
    ''' gets a fresh empty table, the details tab is shown and the header inputs reopen for
    ''' searching. Used at load, after saving and by Ctrl+R.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        Try
            Call BrowseState()
            ' BrowseState's ClearForm has already rebound an empty slab table; this binds one
            ' more.
            Call clearSchemeDetails()
            tabBonus.SelectedTab = tbDetails
            txtSchemeNo.Enabled = True
            CmbIsActive.Enabled = True
            cmbTaxBase.Enabled = True
            cmbAccName.Enabled = True
            cmbCustTypeId.Enabled = True
            cmbLocId.Enabled = True
            cmbProdName.Enabled = True
            mblnEditFlag = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Binds a fresh empty SNDHOSCHEMESLAB table from OpenState and sets the numeric column
    ''' headers. The columns are looked up by name, so fillSchemeDetails must already have added
    ''' them; before that, these lines would fail.
    ''' </summary>
    Private Sub clearSchemeDetails()
        Dim DsState As New DataSet
        Dim bsBonus As New BusServices.bsBonusMaster


        DsState = bsBonus.OpenState()
        dgSchemeDetails.DataSource = DsState.Tables("SNDHOSCHEMESLAB")
        dgSchemeDetails.Columns("UPTOSlab").HeaderText = "Upto Slab"
        dgSchemeDetails.Columns("FromSlab").HeaderText = "From Slab"
        dgSchemeDetails.Columns("BASEValue").HeaderText = "Base Value"
        dgSchemeDetails.Columns("FreeValue").HeaderText = "Free/Disc Value"
    End Sub

    ''' <summary>
    ''' Leaving a cell turns blank numeric cells of the current row into 0, so the slab checks and
    ''' the save see numbers; a From Slab of 0 is later treated as an empty row.
    ''' </summary>
    Private Sub dgschemedetails_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSchemeDetails.CellLeave
        Try
            With dgSchemeDetails.CurrentRow
                ' A cell holding DBNull also reads as "" through ToString and becomes 0.
                If .Cells("FromSlab").Value.ToString = "" Then
                    .Cells("FromSlab").Value = 0
                End If
                If .Cells("UPTOSlab").Value.ToString = "" Then
                    .Cells("UPTOSlab").Value = 0
                End If
                If .Cells("BASEValue").Value.ToString = "" Then
                    .Cells("BASEValue").Value = 0
                End If
                If .Cells("FreeValue").Value.ToString = "" Then
                    .Cells("FreeValue").Value = 0
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The chosen scheme type decides which cells of the row can be edited. For S000003 to S000007,
    ''' free product, base value and exclusive are cleared and locked in dark grey. For S000010,
    ''' free product and exclusive are locked but the base stays editable. Any other type unlocks
    ''' all four, and IsProperSlab's base checks follow the ReadOnly state set here.
    ''' </summary>
    Private Sub dgschemedetails_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSchemeDetails.CellValueChanged

        Try
            If Not (dgSchemeDetails.CurrentRow Is Nothing) Then
                With dgSchemeDetails.CurrentRow
                    If .Cells("SCHEMENAME").Value.ToString = "S000003" Or .Cells("SCHEMENAME").Value.ToString = "S000004" Or .Cells("SCHEMENAME").Value.ToString = "S000005" Or .Cells("SCHEMENAME").Value.ToString = "S000006" Or .Cells("SCHEMENAME").Value.ToString = "S000007" Then
                        If .Cells("freeProductCODE").Value.ToString <> "" Then
                            ' Clearing both the name and the code cell empties the shared PROD_ID
                            ' value.
                            .Cells("freeProductName").Value = ""
                            .Cells("freeProductCODE").Value = ""
                        End If
                        If .Cells("BASEValue").Value > 0 Then
                            .Cells("BASEValue").Value = 0
                        End If
                        If Not IsDBNull(.Cells("IsExlusive").Value) Then
                            If .Cells("IsExlusive").Value = True Then
                                .Cells("IsExlusive").Value = False
                            End If
                        End If
                        .Cells("freeProductCODE").ReadOnly = True
                        .Cells("freeProductCODE").Style.BackColor = Color.DarkGray

                        .Cells("freeProductName").ReadOnly = True
                        .Cells("freeProductName").Style.BackColor = Color.DarkGray

                        ' BaseValue and BASEValue name the same column, because grid column names
                        ' are matched regardless of case.
                        .Cells("BaseValue").ReadOnly = True
                        .Cells("BaseValue").Style.BackColor = Color.DarkGray

                        .Cells("IsExlusive").ReadOnly = True
                        .Cells("IsExlusive").Style.BackColor = Color.DarkGray
                    ' Unlocks BaseValue explicitly, undoing a lock left by an earlier type choice
                    ' in the same row.
                    ElseIf .Cells("SCHEMENAME").Value.ToString = "S000010" Then
                        .Cells("freeProductCODE").ReadOnly = True
                        .Cells("freeProductCODE").Style.BackColor = Color.DarkGray
                        .Cells("freeProductName").ReadOnly = True
                        .Cells("freeProductName").Style.BackColor = Color.DarkGray
                        .Cells("BaseValue").ReadOnly = False
                        .Cells("BaseValue").Style.BackColor = Color.Empty
                        If Not IsDBNull(.Cells("IsExlusive").Value) Then
                            If .Cells("IsExlusive").Value = True Then
                                .Cells("IsExlusive").Value = False
                            End If
                        End If
                        .Cells("IsExlusive").ReadOnly = True
                        .Cells("IsExlusive").Style.BackColor = Color.DarkGray
                    Else

                        ' Color.Empty drops the grey override, so the cell falls back to the
                        ' grid's normal style.
                        .Cells("freeProductCODE").ReadOnly = False
                        .Cells("freeProductCODE").Style.BackColor = Color.Empty
                        .Cells("freeProductName").ReadOnly = False
                        .Cells("freeProductName").Style.BackColor = Color.Empty
                        .Cells("BaseValue").ReadOnly = False
                        .Cells("BaseValue").Style.BackColor = Color.Empty
                        .Cells("IsExlusive").ReadOnly = False
                        .Cells("IsExlusive").Style.BackColor = Color.Empty
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

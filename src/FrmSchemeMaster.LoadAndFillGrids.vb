Imports BusServices

Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form closes and hands the form itself to EnableMenus.
    ''' </summary>
    Private Sub FrmSchemeMaster_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Keystrokes arrive as control characters, so Ctrl+letter gives the letter's alphabet
    ''' position. 19 (Ctrl+S) saves, 6 (Ctrl+F) views and 18 (Ctrl+R) cancels. 1, 5 and 4 (Ctrl+A,
    ''' Ctrl+E, Ctrl+D) are swallowed with no action, and every other key falls through untouched.
    ''' </summary>
    Private Sub FrmSchemeMaster_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 19 Then
            Call cmdSave_Click(sender, e)
            Exit Sub
        End If
        If Asc(e.KeyChar) = 5 Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 6 Then
            Call cmdView_Click(sender, e)
            Exit Sub
        End If
        If Asc(e.KeyChar) = 4 Then
            Exit Sub
        End If

        If Asc(e.KeyChar) = 18 Then
            Call cmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The order of calls matters. Rights are loaded first so the mblnCan flags are set before the
    ''' buttons are enabled. Grid columns are sized before FillGridData writes into columns 1 to 3,
    ''' and the scheme-type combos are filled last.
    ''' </summary>
    Private Sub FrmSchemeMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vTopFlag As Boolean = True
        Try
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call FlxSettingsLoad()
            Call FillGridData()
            Call FillCombo()
            ' The from, upto and deactivation dates all start at the login date.
            dtpfrom_dt.Value = gStrLoginDate
            dtpupto_dt.Value = gStrLoginDate
            mskDeactivated.Value = gStrLoginDate
            ' vTopFlag is always True here, so each button's state comes only from the rights flag
            ' it is ANDed with: add for Save and delete for Update.
            cmdSave.Enabled = vTopFlag And mblnCanAdd
            cmdUpdate.Enabled = vTopFlag And mblnCanDelete
        Catch ex As Exception
            ' The message shown comes from the VB Err object rather than from ex.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column layout of the four grids; row 0 of each grid is its header. A zero width
    ''' hides a column that still holds data, such as an ID used as a key.
    ''' </summary>
    Private Sub FlxSettingsLoad()
        With FlxProduct
            ' Product grid columns: 0 is unused, 1 is the hidden PROD_ID, 2 and 3 are code and
            ' name, 4 to 7 hold the from and upto slab and the base and free values, and 8 holds
            ' the "Y" tick mark.
            .Cols = 9
            .ColWidth(0) = 0
            .ColWidth(1) = 0
            .ColWidth(2) = 1000 '"PROD_CODE"
            .ColWidth(3) = 4000 '"PROD_NAME"
            .ColWidth(4) = 1000
            .ColWidth(5) = 1000
            .ColWidth(6) = 1000
            .ColWidth(7) = 1000
            .ColWidth(8) = 500
            ' MSFlexGrid alignment constants: 1 is left-centre for text, 7 is right-centre for the
            ' numeric slab columns, and 3 is centre-top for the tick column.
            .ColAlignment(2) = 1
            .ColAlignment(3) = 1
            .ColAlignment(4) = 7
            .ColAlignment(5) = 7
            .ColAlignment(6) = 7
            .ColAlignment(7) = 7
            .ColAlignment(8) = 3
            .TextMatrix(0, 2) = "Prodcut Code"
            .TextMatrix(0, 3) = "Product Name"
            .TextMatrix(0, 4) = "From "
            .TextMatrix(0, 5) = "Upto "
            .TextMatrix(0, 6) = "Base Value"
            .TextMatrix(0, 7) = "Free Value"
        End With

        ' Location grid: column 1 shows LOC_ID, column 2 the name and column 3 is a narrow tick
        ' column.
        With FlxLocation
            .Cols = 4
            .ColWidth(0) = 0
            .ColWidth(1) = 700
            .ColWidth(2) = 3500
            .ColWidth(3) = 500
            .ColAlignment(1) = 1
            .ColAlignment(2) = 1
            .ColAlignment(3) = 3
            .TextMatrix(0, 1) = "Location Code"
            .TextMatrix(0, 2) = "Location Name"
        End With

        ' Customer grid: columns 0, 2, 5 and 6 are hidden, 1 shows the location, 3 and 4 the code
        ' and name, and 7 is the tick column.
        With FlxCustomer
            .Cols = 8
            .ColWidth(0) = 0
            .ColWidth(2) = 0
            .ColWidth(1) = 800
            .ColWidth(3) = 1000
            .ColWidth(4) = 4500
            .ColWidth(7) = 400
            .ColWidth(6) = 0
            .ColWidth(5) = 0
            .ColAlignment(3) = 1
            .ColAlignment(4) = 1
            .ColAlignment(7) = 3
            .TextMatrix(0, 3) = "Customer Code"
            .TextMatrix(0, 4) = "Customer Name"
            .TextMatrix(0, 1) = "Location"
            .TextMatrix(0, 7) = ""
        End With

        ' Customer-type grid: column 1 hides KEY_ID, column 2 shows CUST_TYPE and column 3 is the
        ' tick column.
        With FlxCustType
            .Cols = 4
            .ColWidth(0) = 0
            .ColWidth(1) = 0
            .ColWidth(2) = 2500
            .ColWidth(3) = 500
            .ColAlignment(2) = 1
            .ColAlignment(3) = 3
            .TextMatrix(0, 2) = "Customer Type"
            .TextMatrix(0, 3) = ""
        End With
    End Sub

    ''' <summary>
    ''' Loads products, locations and customer types into their grids and lookup combos, caches all
    ''' customers in dsCustomers, then binds the business-line combo. Any failure is shown in a
    ''' message box and stops the rest of the load.
    ''' </summary>
    Private Sub FillGridData()
        Try
            Dim objBonus As New BusServices.bsBonusMaster
            Dim dsProduct As New DataSet
            Dim dsLocations As New DataSet
            Dim dsCustTypes As New DataSet
            Dim objUtil As New Utilities.Utilities
            Dim dsLob As New DataSet
            Dim ob As New BusServices.WsBonusMaster.WsBonusMaster
            Dim col As Integer
            Dim ar_strStatic() As String
            Dim ar_strStatic1() As String

            ' This runs before CmbLobCode is bound further down, so the first product load uses
            ' whatever the combo holds at that moment.
            dsProduct = objBonus.OpenProduct(CmbLobCode.SelectedValue, "%")
            dsLocations = objBonus.FillLocations(gStrLocCode, gStrCompCode, "%")
            dsCustTypes = objBonus.ListCustTypes(gStrCompCode, gStrLOBCode)

            ' Each pass adds one row and writes to row col + 1 because row 0 is the header. The
            ' mapping holds only when the grid starts with just its header row: with 2 products,
            ' Rows goes 1 to 2 (write row 1) and then 2 to 3 (write row 2).
            If dsProduct.Tables(0).Rows.Count > 0 Then
                For col = 0 To dsProduct.Tables(0).Rows.Count - 1
                    With FlxProduct
                        .Rows = .Rows + 1
                        .TextMatrix(col + 1, 1) = dsProduct.Tables(0).Rows(col).Item("PROD_ID")
                        .TextMatrix(col + 1, 2) = dsProduct.Tables(0).Rows(col).Item("PROD_CODE")
                        .TextMatrix(col + 1, 3) = dsProduct.Tables(0).Rows(col).Item("PROD_NAME")
                    End With
                Next
                icmbProduct.Items.Clear()
                ' ReDim with upper bound 2 gives three entries. Name, code and ID are passed to
                ' Fill_IBISCombo in that order.
                ReDim ar_strStatic(2)
                ar_strStatic(0) = "PROD_NAME"
                ar_strStatic(1) = "PROD_CODE"
                ar_strStatic(2) = "PROD_ID"
                objUtil.Fill_IBISCombo(icmbProduct, dsProduct, ar_strStatic)
            End If
            dsProduct = Nothing

            If dsLocations.Tables(0).Rows.Count > 0 Then
                For col = 0 To dsLocations.Tables(0).Rows.Count - 1
                    With FlxLocation
                        .Rows = .Rows + 1
                        .TextMatrix(col + 1, 1) = dsLocations.Tables(0).Rows(col).Item("LOC_ID")
                        .TextMatrix(col + 1, 2) = dsLocations.Tables(0).Rows(col).Item("LOC_NAME")
                    End With
                Next
                icmbLocation.Items.Clear()
                ReDim ar_strStatic1(1)
                ar_strStatic1(0) = "LOC_NAME"
                ar_strStatic1(1) = "LOC_ID"
                objUtil.Fill_IBISCombo(icmbLocation, dsLocations, ar_strStatic1)
            End If
            ' At any login location other than "HDOF", the location combo is fixed to the user's
            ' own location name and locked. Only at "HDOF" can another location be chosen.
            If gStrLocCode <> "HDOF" Then
                icmbLocation.Text = gstrLocationName
                icmbLocation.Enabled = False
            Else
                icmbLocation.Enabled = True
            End If
            dsLocations = Nothing

            If dsCustTypes.Tables(0).Rows.Count > 0 Then
                For col = 0 To dsCustTypes.Tables(0).Rows.Count - 1
                    With FlxCustType
                        .Rows = .Rows + 1
                        .TextMatrix(col + 1, 1) = dsCustTypes.Tables(0).Rows(col).Item("KEY_ID")
                        .TextMatrix(col + 1, 2) = dsCustTypes.Tables(0).Rows(col).Item("CUST_TYPE")
                    End With
                Next
            End If
            ' dsCustomers is form-level and keeps every customer for the login business line and
            ' company. The customer grid is not filled here.
            dsCustomers = objBonus.FillAllCustomers(gStrLOBCode, gStrCompCode)
            objBonus = Nothing
            dsLob = ob.OpenLob()

            ' DataSource is set before DisplayMember and ValueMember. SelectedIndex -1 then clears
            ' the default first-row selection, so no business line starts selected.
            CmbLobCode.DataSource = dsLob.Tables("LOB")
            CmbLobCode.DisplayMember = "LOB_NAME"
            CmbLobCode.ValueMember = "LOB_ID"
            CmbLobCode.SelectedIndex = -1

            ' For company "GENO" the scheme starts ticked as exclusive.
            If gStrCompCode = "GENO" Then
                chkIsExclusive.Checked = True
            End If

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the product grid and product combo for the business line now selected in CmbLobCode.
    ''' It is declared as a Function but never assigns a result, so callers get Nothing.
    ''' </summary>
    Function FillProduct()
        Try
            Dim objBonus As New BusServices.bsBonusMaster
            Dim dsProduct As New DataSet
            Dim objUtil As New Utilities.Utilities
            Dim dsLob As New DataSet
            Dim ob As New BusServices.WsBonusMaster.WsBonusMaster
            Dim col As Integer
            Dim ar_strStatic() As String

            dsProduct = objBonus.OpenProduct(CmbLobCode.SelectedValue, "%")
            ' The combo and the grid (back to its header row) are cleared before the row check, so a
            ' business line with no products leaves both empty.
            icmbProduct.Items.Clear()
            FlxProduct.Rows = 1
            If dsProduct.Tables(0).Rows.Count > 0 Then
                For col = 0 To dsProduct.Tables(0).Rows.Count - 1
                    With FlxProduct
                        .Rows = .Rows + 1
                        .TextMatrix(col + 1, 1) = dsProduct.Tables(0).Rows(col).Item("PROD_ID")
                        .TextMatrix(col + 1, 2) = dsProduct.Tables(0).Rows(col).Item("PROD_CODE")
                        .TextMatrix(col + 1, 3) = dsProduct.Tables(0).Rows(col).Item("PROD_NAME")
                    End With
                Next
                icmbProduct.Items.Clear()
                ReDim ar_strStatic(2)
                ar_strStatic(0) = "PROD_NAME"
                ar_strStatic(1) = "PROD_CODE"
                ar_strStatic(2) = "PROD_ID"
                objUtil.Fill_IBISCombo(icmbProduct, dsProduct, ar_strStatic)
            End If
            dsProduct = Nothing

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Function

    ''' <summary>
    ''' Only a double-click on the tick column (8) does anything, and only when
    ''' ValidateSchemeDetails returns True. Ticking copies the four slab and value textboxes into
    ''' columns 4 to 7; unticking blanks the tick and those four columns.
    ''' </summary>
    Private Sub FlxProduct_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxProduct.DblClick
        Try
            If FlxProduct.Col = 8 Then
                If ValidateSchemeDetails() = True Then
                    With FlxProduct
                        If .TextMatrix(.Row, 8) <> "Y" Then
                            .TextMatrix(.Row, 8) = "Y"
                            .TextMatrix(.Row, 4) = txtFromSlab.Text
                            .TextMatrix(.Row, 5) = txtUptoSlab.Text
                            .TextMatrix(.Row, 6) = txtBaseValue.Text
                            .TextMatrix(.Row, 7) = txtFreeValue.Text
                        Else
                            .TextMatrix(.Row, 8) = ""
                            .TextMatrix(.Row, 4) = ""
                            .TextMatrix(.Row, 5) = ""
                            .TextMatrix(.Row, 6) = ""
                            .TextMatrix(.Row, 7) = ""
                        End If
                        If .TextMatrix(.Row, 8) = "Y" Then
                            ' FillStyle repeat applies the colours to the whole selection. Setting
                            ' ColSel to 0 while Col is 8 selects the full row, so for row 3 cells
                            ' (3,0) to (3,8) are recoloured: blue on grey when ticked, black on
                            ' white when not. HighLight never keeps the selection band from hiding
                            ' these colours.
                            .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                            .ColSel = 0
                            .CellForeColor = Color.DarkBlue
                            .CellBackColor = Color.LightGray
                        Else
                            .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                            .ColSel = 0
                            .CellForeColor = Color.Black
                            .CellBackColor = Color.White
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub FlxProduct_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlxProduct.KeyPressEvent
        Try
            ' Space (32) toggles the current row the same way as a double-click, but from any
            ' column and without calling ValidateSchemeDetails.
            If e.keyAscii = 32 Then
                With FlxProduct
                    If .TextMatrix(.Row, 8) <> "Y" Then
                        .TextMatrix(.Row, 8) = "Y"
                        .TextMatrix(.Row, 4) = txtFromSlab.Text
                        .TextMatrix(.Row, 5) = txtUptoSlab.Text
                        .TextMatrix(.Row, 6) = txtBaseValue.Text
                        .TextMatrix(.Row, 7) = txtFreeValue.Text
                    Else
                        .TextMatrix(.Row, 8) = ""
                        .TextMatrix(.Row, 4) = ""
                        .TextMatrix(.Row, 5) = ""
                        .TextMatrix(.Row, 6) = ""
                        .TextMatrix(.Row, 7) = ""
                    End If
                    If .TextMatrix(.Row, 8) = "Y" Then
                        .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                        .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                        .ColSel = 0
                        .CellForeColor = Color.DarkBlue
                        .CellBackColor = Color.LightGray
                    Else
                        .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                        .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                        .ColSel = 0
                        .CellForeColor = Color.Black
                        .CellBackColor = Color.White
                    End If
                End With
            Else
                ' Any other key feeds type-to-search through FlexFind, and only when the grid has
                ' data rows below the header.
                If FlxProduct.Rows > 1 Then
                    lblSearch.Visible = True
                    lblSearchCriteria.Visible = True
                    FlexFind(FlxProduct, lblSearchCriteria, e.keyAscii)
                    If Len(lblSearchCriteria.Text) = 0 Then lblSearch.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub


    ''' <summary>
    ''' Loads the scheme-type list once from OpenState and fills both scheme-type combos from it.
    ''' The column list has four entries, with the last two left empty.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim objBonus As New BusServices.bsBonusMaster
            Dim dsScheme As New DataSet
            Dim objUtility As New Utilities.Utilities
            Dim ar_strState() As String

            dsScheme = objBonus.OpenState
            If dsScheme.Tables(0).Rows.Count > 0 Then
                ReDim ar_strState(3)
                ar_strState(0) = "REASON_NAME"
                ar_strState(1) = "REASON_ID"
                ar_strState(2) = ""
                ar_strState(3) = ""
                objUtility.Fill_IBISCombo(cmbscheme_type, dsScheme, ar_strState)
                objUtility.Fill_IBISCombo(icmbSchemeType, dsScheme, ar_strState)
            End If
            ' Setting these to Nothing only drops the local references before the method ends.
            dsScheme = Nothing
            objUtility = Nothing
            objBonus = Nothing
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

End Class

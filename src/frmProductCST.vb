Option Explicit On
Imports System.Windows.Forms

''' <summary>
''' Maintains per-product CST and old CST rates and a Y/N tax-net-of-discount flag for one location,
''' destination state and division, using flxTax as the working copy of the data. Load fills the
''' location, state and division combos and puts the form in browse mode through BrowseState. View
''' (CmdApplyToAll) reads products and stored rates into the grid, Edit turns mblnEditFlag on, and
''' Save turns the grid into a DataSet with CreateDataSet and hands it to InsertData before
''' returning to browse mode. In edit mode two floating text boxes are laid over the rate cells of
''' the current row by flxTax_EnterCell and SetControl, and their TextChanged handlers write every
''' keystroke straight back into the grid. cmdApply copies the header rate boxes into all rows, and
''' double-clicks toggle the flag for one row or for the whole column, while mblnEditFlag and
''' blnEnter_Cell decide whether sorting, searching, applying and cell editing are active.
''' </summary>
Public Class frmProductCST
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True only between a successful Edit and the next BrowseState; while it is set, View, header
    ''' sorting and type-ahead search are off and cmdApply works.
    ''' </summary>
    Dim mblnEditFlag As Boolean
    ''' <summary>
    ''' Rights flags handed to SetRightsAndlabels1 in Load; of these only mblnCanEdit and
    ''' mblnCanSave are read later, to gate Edit and Save.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Read in Load when it is passed to SetRightsAndlabels1, so a value set after the form has
    ''' loaded has no effect on rights.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Arms the floating rate editors: flxTax_EnterCell moves them only while this is True.
    ''' SetControl clears it while it moves the grid's current cell, and Edit, EnterCell itself and
    ''' the editors' KeyDown handlers set it again.
    ''' </summary>
    Public blnEnter_Cell As Boolean

    ''' <summary>
    ''' Values are flxTax column indexes, and column 0 is the fixed row-selector column. LastColumn
    ''' is used as the column count, so it must stay one above the highest real column.
    ''' </summary>
    Private Enum flxTaxCSTCols
        ProductShortName = 1
        ProductID = 2
        ProductName = 3
        ProductCST = 4
        ProductOldCST = 5
        ProductTaxNetDisc = 6
        KeyColumn = 7
        LastColumn = 8
    End Enum

    ''' <summary>
    ''' Hands the form to EnableMenus when it closes.
    ''' </summary>
    Private Sub frmProductCST_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Set-up order matters: rights come first, then the grid layout, then the combos, and
    ''' BrowseState comes last because it clears the combos' selections and empties the grid. Any
    ''' failure is shown in a message box and leaves the form partly filled.
    ''' </summary>
    Private Sub frmProductCST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsCity As New DataSet
        Dim objState As BusServices.bsProductCST
        Dim dsState As DataSet
        Dim objLoc As BusServices.bsProductMapping
        Dim objUtil As Utilities.Utilities
        Dim strLocArr() As String
        Dim strLOB() As String
        Dim strArr() As String
        Try
            objLoc = New BusServices.bsProductMapping

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            GridControls(False)
            MainFgColName()
            cmbLocation.Text = ""
            cmbLocation.Items.Clear()
            ' FillLocation's whole DataSet goes to the combo here, while the state and division
            ' combos below each get one named table.
            dsCity = objLoc.FillLocation(gStrCompCode)
            objUtil = New Utilities.Utilities
            With objUtil
                strLocArr = New String() {"LOC_NAME", "LOC_ID", "LOC_STATE", "STATE_NAME"}
                .Fill_IBISCombo(cmbLocation, dsCity, strLocArr)
            End With
            objLoc = Nothing
            objState = New BusServices.bsProductCST
            dsState = New DataSet

            cmbState.Text = ""
            cmbState.Items.Clear()
            ' One call returns both the "State" and "LOB" tables used for the state and division
            ' combos.
            dsState = objState.FillState
            With objUtil
                'Fill State filter Combo
                strArr = New String() {"STATE_NAME", "STATE_SHORT", "STATE_ID", ""}
                ' ValidateEntry compares col3 of this combo with col3 of the location combo, so
                ' the third name in each column array must give comparable state values.
                .Fill_IBISCombo(cmbState, dsState.Tables("State"), strArr)
                'Fill LOB filter Combo
                strLOB = New String() {"LOB_NAME", "LOB_ID"}
                .Fill_IBISCombo(cmbDivision, dsState.Tables("LOB"), strLOB)
            End With

            objState = Nothing
            ' Puts the form in browse mode and clears the selections; the location is then
            ' restored below for users whose gStrLocCode is not HDOF.
            BrowseState()
            ' Any location code other than HDOF is locked to the user's own location, while HDOF
            ' may pick any.
            If gStrLocCode <> "HDOF" Then
                cmbLocation.Text = gstrLocationName
                cmbLocation.Enabled = False
            Else
                cmbLocation.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Public Sub MainFgColName()
        With Me
            ' Eight columns, numbered 0 to 7. Widths are in twips, and ProductID and KeyColumn get
            ' width 0 so they hold data without showing.
            .flxTax.Cols = flxTaxCSTCols.LastColumn
            .flxTax.ColWidth(0) = 250
            .flxTax.ColWidth(flxTaxCSTCols.ProductID) = 0
            .flxTax.ColWidth(flxTaxCSTCols.ProductName) = 4400
            .flxTax.ColWidth(flxTaxCSTCols.ProductShortName) = 1825
            .flxTax.ColWidth(flxTaxCSTCols.ProductCST) = 1000
            .flxTax.ColWidth(flxTaxCSTCols.ProductOldCST) = 1000
            .flxTax.ColWidth(flxTaxCSTCols.ProductTaxNetDisc) = 1300
            .flxTax.ColWidth(flxTaxCSTCols.KeyColumn) = 0

            'Alignment of Cols
            .flxTax.ColAlignment(flxTaxCSTCols.ProductID) = 1
            ' In MSFlexGrid an alignment of 1 is left-center and 7 is right-center, so names are
            ' left-aligned and rates and the flag are right-aligned.
            .flxTax.ColAlignment(flxTaxCSTCols.ProductName) = 1
            .flxTax.ColAlignment(flxTaxCSTCols.ProductShortName) = 1
            .flxTax.ColAlignment(flxTaxCSTCols.ProductCST) = 7
            .flxTax.ColAlignment(flxTaxCSTCols.ProductOldCST) = 7
            .flxTax.ColAlignment(flxTaxCSTCols.ProductTaxNetDisc) = 7
            .flxTax.ColAlignment(flxTaxCSTCols.KeyColumn) = 1

            ' Row 0 is the fixed header row; SetGridHeaders later rewrites these captions.
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductID) = "Product ID"
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductName) = "Prod Name"
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductShortName) = "Prod Code"
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductCST) = "CST (%)"
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductOldCST) = "Old CST (%)"
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductTaxNetDisc) = "Tax Net of Disc"
            .flxTax.TextMatrix(0, flxTaxCSTCols.KeyColumn) = "Key Column"
        End With
    End Sub
    ''' <summary>
    ''' Shows or hides both floating rate editors together; Load and BrowseState call it with False
    ''' so no editor is left over the grid outside edit mode.
    ''' </summary>
    Public Sub GridControls(ByVal sState As Boolean)
        With Me
            .txtflxCST.Visible = sState
            .txtflxOldCST.Visible = sState
        End With
    End Sub
    ''' <summary>
    ''' Returns True only when location, state and division are chosen and the location's state
    ''' differs from the To-State. Each Exit Function leaves the result at its default False, and
    ''' the messages are checked in the order location, state, division.
    ''' </summary>
    Public Function ValidateEntry() As Boolean
        Dim blnIsValid As Boolean = True
        Try
            With Me.ParentForm
                ' A combo counts as unset when it has no SelectedItem; the text check after it
                ' runs only when an item is selected.
                If Me.cmbLocation.SelectedItem Is Nothing Then
                    blnIsValid = False
                Else
                    If Trim(cmbLocation.Text = "") Then
                        blnIsValid = False
                    End If
                End If
                If Me.cmbState.SelectedItem Is Nothing Then
                    blnIsValid = False
                Else
                    If Trim(cmbState.Text = "") Then
                        blnIsValid = False
                    End If
                End If
                If Me.cmbDivision.SelectedItem Is Nothing Then
                    blnIsValid = False
                Else
                    If Trim(cmbDivision.Text = "") Then
                        blnIsValid = False
                    End If
                End If
                ' Only the first missing selection whose combo can take focus makes the function
                ' return; when that combo is disabled or hidden, checking goes on to the next one.
                If blnIsValid = False Then

                    If Me.cmbLocation.SelectedItem Is Nothing Then
                        MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                        If cmbLocation.Enabled And cmbLocation.Visible = True Then
                            cmbLocation.Focus()
                            Exit Function
                        End If
                    Else
                        If Trim(Me.cmbLocation.SelectedItem.col2 = "") Then
                            MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                            If cmbLocation.Enabled And cmbLocation.Visible = True Then
                                cmbLocation.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                    If Me.cmbState.SelectedItem Is Nothing Then
                        MsgBox("Select To-State.", MsgBoxStyle.Information, "Message")
                        If cmbState.Enabled And cmbState.Visible = True Then
                            cmbState.Focus()
                            Exit Function
                        End If
                    Else
                    End If
                    If Me.cmbDivision.SelectedItem Is Nothing Then
                        MsgBox("Select Division.", MsgBoxStyle.Information, "Message")
                        If cmbDivision.Enabled And cmbDivision.Visible = True Then
                            cmbDivision.Focus()
                            Exit Function
                        End If
                    End If
                End If
                ' Values are compared after trimming, so " 27" and "27" count as the same state
                ' and give the message and a False result.
                If Trim(Me.cmbLocation.SelectedItem.col3) = Trim(Me.cmbState.SelectedItem.col3) Then
                    MsgBox("Location-State and To-State cannot be same.", MsgBoxStyle.Information, "Message")
                    If cmbState.Enabled And cmbState.Visible = True Then
                        cmbState.Focus()
                    End If
                    Exit Function

                End If

            End With

        Catch ex As Exception
            ' Errors are rethrown as ApplicationException with the form's type and the failing
            ' method name appended, and callers show them in their own message boxes.
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Loads the products and their stored rates into flxTax for the chosen location, state,
    ''' division and optional single product. Does nothing while editing, and does nothing at all
    ''' when no location is selected.
    ''' </summary>
    Private Sub CmdApplyToAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdApplyToAll.Click
        Dim blnCanView As Boolean = True
        Dim objCSTProd As New BusServices.bsProductCST
        Dim dsCSTProd As New DataSet
        Dim dsCST As New DataSet
        Dim i As Integer
        If Me.cmbLocation.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Try
            If mblnEditFlag = False Then
                If ValidateEntry() Then

                    If Not CmbProdName.SelectedItem Is Nothing Then
                        ' With a product picked, its col3 value limits the query; otherwise "%" is
                        ' passed in its place. The product list is read from dsCSTProd after the
                        ' call, and the stored rates from the returned dsCST.
                        dsCST = objCSTProd.OpenProductCST(dsCSTProd, gStrCompCode, Me.cmbDivision.SelectedItem.col2, Me.cmbLocation.SelectedItem.col2, Me.cmbState.SelectedItem.col3, Me.CmbProdName.SelectedItem.col3)
                    Else
                        dsCST = objCSTProd.OpenProductCST(dsCSTProd, gStrCompCode, Me.cmbDivision.SelectedItem.col2, Me.cmbLocation.SelectedItem.col2, Me.cmbState.SelectedItem.col3, "%")
                    End If
                    If dsCSTProd.Tables(0).Rows.Count > 0 Then
                        ' Rows = 1 drops all earlier data rows and keeps only the header, before
                        ' one row is appended per product.
                        flxTax.Rows = 1
                        For i = 0 To dsCSTProd.Tables(0).Rows.Count - 1
                            flxTax.Rows = flxTax.Rows + 1
                            flxTax.Row = flxTax.Rows - 1
                            flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductID) = dsCSTProd.Tables(0).Rows(i).Item("PROD_ID")
                            flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductName) = dsCSTProd.Tables(0).Rows(i).Item("PROD_NAME")
                            flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductShortName) = dsCSTProd.Tables(0).Rows(i).Item("PROD_CODE")

                            ' Narrows the rate table to this product; the ID is trimmed and put in
                            ' single quotes, so IDs are matched as text.
                            dsCST.Tables(0).DefaultView.RowFilter = "Prod_ID = '" + Trim(dsCSTProd.Tables(0).Rows(i).Item("PROD_ID")) + "'"
                            If dsCST.Tables(0).DefaultView.Count > 0 Then
                                ' Stored rates go through Val, so "12.50" shows as 12.5, while
                                ' missing rates show "0.00"; cmdApply and the editors write the
                                ' two-decimal form instead.
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductCST) = IIf(IsDBNull(dsCST.Tables(0).DefaultView(0).Item("CST_RATE")) = False, Val(dsCST.Tables(0).DefaultView(0).Item("CST_RATE")), "0.00")
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductOldCST) = IIf(IsDBNull(dsCST.Tables(0).DefaultView(0).Item("RGA_CST_RATE")) = False, Val(dsCST.Tables(0).DefaultView(0).Item("RGA_CST_RATE")), "0.00")
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductTaxNetDisc) = IIf(IsDBNull(dsCST.Tables(0).DefaultView(0).Item("TaxNetDisc")) = False, dsCST.Tables(0).DefaultView(0).Item("TaxNetDisc"), "N")
                                ' KeyColumn holds the product ID for rows that have a stored rate
                                ' and "0.00" for rows that have none; CreateDataSet sends it to
                                ' InsertData unchanged.
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.KeyColumn) = dsCSTProd.Tables(0).Rows(i).Item("PROD_ID")
                            Else
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductCST) = "0.00"
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductOldCST) = "0.00"
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductTaxNetDisc) = "N"
                                flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.KeyColumn) = "0.00"
                            End If
                        Next
                        ' Edit becomes available only after a non-empty load and only for users
                        ' with edit rights.
                        CmdEdit.Enabled = blnCanView And mblnCanEdit
                    Else
                        ' An empty result leaves just the header row and disables Edit.
                        MsgBox("No Products found for Sales Organisation : " + gStrLOBCode, MsgBoxStyle.Information, "Message")
                        flxTax.Rows = 1
                        CmdEdit.Enabled = False
                    End If
                End If
            Else
            End If
            ' Clears the editor flag so that moving through the freshly loaded grid does not bring
            ' up the floating editors in browse mode.
            If Not mblnEditFlag Then blnEnter_Cell = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Switches to edit mode. The guard at the top also covers the Ctrl+E shortcut, which calls
    ''' this handler directly.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Try
            With Me
                If Not .ValidateEntry Then
                    .showgrin()
                    Exit Sub
                End If
                ' Requires a real data row: the single blank row left by a location or division
                ' change has an empty ProductID and is rejected here.
                If .flxTax.Rows > 1 Then
                    If .flxTax.TextMatrix(1, flxTaxCSTCols.ProductID) = "" Then
                        MsgBox("Product Details not available.", MsgBoxStyle.Information, "Message")
                        If .CmdApplyToAll.Enabled And .CmdApplyToAll.Visible = True Then
                            .CmdApplyToAll.Focus()
                        End If
                        Exit Sub
                    End If
                Else
                    MsgBox("Click View Button to fill Product Details.", MsgBoxStyle.Information, "Message")
                    If .CmdApplyToAll.Enabled And .CmdApplyToAll.Visible = True Then
                        .CmdApplyToAll.Focus()
                    End If
                    Exit Sub
                End If

                ' The location is enabled, then locked again below for every user, and the
                ' To-State and division stay locked, so rates are saved under the loaded location
                ' and state and a division change cannot empty the grid.
                .cmbLocation.Enabled = True
                .cmbState.Enabled = False
                .cmbDivision.Enabled = False
            End With
            ' ActionState runs with its default True, so it disables Edit and enables Save without
            ' clearing the form.
            ActionState()
            Call SetGridHeaders()
            mblnEditFlag = True
            flxTax.Enabled = True
            ' From now on, entering a grid cell lays the floating editors over that row's rate
            ' cells.
            blnEnter_Cell = True
            If gStrLocCode <> "HDOF" Then
                cmbLocation.Text = gstrLocationName
                cmbLocation.Enabled = False
            Else
                cmbLocation.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub
    ''' <summary>
    ''' Works on header row 0 one cell at a time: each Col setting picks the cell whose CellFontBold
    ''' is turned off, and the captions are written through TextMatrix. The hidden ProductID column
    ''' is captioned "Product Code".
    ''' </summary>
    Public Sub SetGridHeaders()
        With Me
            .flxTax.Row = 0
            .flxTax.Col = flxTaxCSTCols.ProductID
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductID) = "Product Code"
            .flxTax.Col = flxTaxCSTCols.ProductName
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductName) = "Product Name"
            .flxTax.Col = flxTaxCSTCols.ProductCST
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductShortName) = "Product Code"
            .flxTax.Col = flxTaxCSTCols.ProductShortName
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductCST) = "CST (%)"
            .flxTax.Col = flxTaxCSTCols.ProductOldCST
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductOldCST) = "Old CST (%)"
            .flxTax.Col = flxTaxCSTCols.ProductTaxNetDisc
            .flxTax.CellFontBold = False
            .flxTax.TextMatrix(0, flxTaxCSTCols.ProductTaxNetDisc) = "Tax Net of Disc"
        End With
    End Sub
    ''' <summary>
    ''' A bEdit of False would also clear the selections and rate boxes through ClearForm; the only
    ''' caller here uses the default True.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = True)
        Dim blnIsActive As Boolean = True

        Try
            With Me

                .CmdEdit.Enabled = False
                ' blnIsActive is always True here, so Save depends on mblnCanSave alone.
                .CmdSave.Enabled = blnIsActive And mblnCanSave

            End With
            If Not bEdit Then
                ClearForm()
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & _
                Constants.vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Blanks every combo selection and both header rate boxes. When only one division exists it is
    ''' reselected and its combo locked, so single-division users never have to pick one.
    ''' </summary>
    Private Sub ClearForm()
        Try
            With Me
                ' The location is blanked again a few lines down for every user, so callers that
                ' lock the location set gstrLocationName back afterwards.
                If gStrLocCode = "HDOF" And flxTax.Rows > 1 Then
                    .cmbLocation.Text = ""
                    .cmbLocation.SelectedIndex = -1
                End If
                .cmbState.Text = ""
                cmbState.SelectedIndex = -1
                .txtCST.Text = ""
                .txtOldCST.Text = ""
                .cmbLocation.SelectedIndex = -1
                .cmbLocation.Text = ""

                .cmbDivision.Text = ""
                .cmbDivision.SelectedIndex = -1
                If cmbDivision.Items.Count = 1 Then
                    .cmbDivision.SelectedIndex = 0
                    .cmbDivision.Enabled = False
                End If

                .CmbProdName.Text = ""
                .CmbProdName.SelectedIndex = -1

            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & _
                Constants.vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Public Function showgrin()
    End Function


    ''' <summary>
    ''' Saves the whole grid for the chosen location and To-State. Yes validates the focused
    ''' control, builds the DataSet, calls InsertData, shows the string it returns and goes back to
    ''' browse mode; No keeps the edits and focuses Edit when possible; Cancel leaves at once.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objProdCST As BusServices.bsProductCST
        Dim strProdID As String
        Dim ds As DataSet

        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub

        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes
                    ' Me.Validate is the form's control validation, not ValidateEntry; it returns
                    ' False when the active control's Validating handler cancels.
                    If Not Me.Validate() Then
                        Exit Sub
                    End If
                    objProdCST = New BusServices.bsProductCST
                    ds = New DataSet
                    ds = CreateDataSet()
                    ' Location and To-State come from col2 and col3 of the combos, the same
                    ' columns CmdApplyToAll used when it read the rows.
                    strProdID = objProdCST.InsertData(ds, Me.cmbLocation.SelectedItem.col2, Me.cmbState.SelectedItem.col3, gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    MsgBox(strProdID, MsgBoxStyle.Information, "Message")
                    objProdCST = Nothing
                    ' Back to browse mode: the grid is emptied and the selections cleared, so the
                    ' user must View again to see the saved rates.
                    BrowseState()
                    If gStrLocCode <> "HDOF" Then
                        cmbLocation.Text = gstrLocationName
                    End If
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
            End Select
            If Me.CmdEdit.Enabled And Me.CmdEdit.Visible = True Then
                Me.CmdEdit.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies every data row of flxTax into a "Product" table of string columns, including the
    ''' hidden ProductID and KeyColumn. A grid with a header and 3 rows gives 3 DataRows, and a
    ''' header-only grid gives an empty table; rate cells are copied as their cell text, without
    ''' reformatting.
    ''' </summary>
    Public Function CreateDataSet() As DataSet
        Dim ds As New DataSet
        Dim dtProd As DataTable = ds.Tables.Add("Product")
        Try
            With dtProd
                .Columns.Add("ProductID", System.Type.GetType("System.String"))
                .Columns("ProductID").DefaultValue = ""
                .Columns.Add("ProductName", System.Type.GetType("System.String"))
                .Columns("ProductName").DefaultValue = ""
                .Columns.Add("ProductCST", System.Type.GetType("System.String"))
                .Columns("ProductCST").DefaultValue = ""
                .Columns.Add("ProductOldCST", System.Type.GetType("System.String"))
                .Columns("ProductOldCST").DefaultValue = ""
                .Columns.Add("ProductTaxNetDisc", System.Type.GetType("System.String"))
                .Columns("ProductTaxNetDisc").DefaultValue = ""
                .Columns.Add("KeyColumn", System.Type.GetType("System.String"))
                .Columns("KeyColumn").DefaultValue = ""

            End With

            Dim dtrow As DataRow
            Dim i As Integer
            ' Row 0 is the header, so copying starts at 1.
            For i = 1 To flxTax.Rows - 1
                dtrow = ds.Tables(0).NewRow
                dtrow("ProductID") = flxTax.TextMatrix(i, flxTaxCSTCols.ProductID)
                dtrow("ProductName") = flxTax.TextMatrix(i, flxTaxCSTCols.ProductName)
                dtrow("ProductCST") = flxTax.TextMatrix(i, flxTaxCSTCols.ProductCST)
                dtrow("ProductOldCST") = flxTax.TextMatrix(i, flxTaxCSTCols.ProductOldCST)
                dtrow("ProductTaxNetDisc") = flxTax.TextMatrix(i, flxTaxCSTCols.ProductTaxNetDisc)
                dtrow("KeyColumn") = flxTax.TextMatrix(i, flxTaxCSTCols.KeyColumn)
                ds.Tables(0).Rows.Add(dtrow)
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' In browse mode a header double-click sorts through FlexSort, with the grid hidden during the
    ''' sort. In either mode, a header double-click on the Tax Net of Disc column flips the whole
    ''' column, and a double-click on that column in a data row flips that row.
    ''' </summary>
    Private Sub flxTax_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxTax.DblClick
        Dim strCSTNet As String
        Dim intIndex As Integer
        Dim strTmp As String
        If Not mblnEditFlag Then
            If flxTax.Rows > 1 Then
                If flxTax.MouseRow = 0 And flxTax.MouseCol <> 0 Then
                    flxTax.Visible = False
                    Call FlexSort(flxTax)
                    flxTax.Visible = True
                End If
            End If
        End If
        If flxTax.MouseRow = 0 Then
            If flxTax.ColSel = flxTaxCSTCols.ProductTaxNetDisc Then
                ' The new value comes from row FixedRows, the first data row: if it holds "Y",
                ' every row becomes "N", otherwise every row becomes "Y".
                If flxTax.TextMatrix(flxTax.FixedRows, flxTaxCSTCols.ProductTaxNetDisc) = "Y" Then
                    strCSTNet = "N"
                Else
                    strCSTNet = "Y"
                End If
                For intIndex = 1 To flxTax.Rows - 1
                    flxTax.TextMatrix(intIndex, flxTaxCSTCols.ProductTaxNetDisc) = strCSTNet
                Next
            End If
        Else
            If flxTax.ColSel = flxTaxCSTCols.ProductTaxNetDisc Then
                strTmp = flxTax.TextMatrix(flxTax.RowSel, flxTaxCSTCols.ProductTaxNetDisc)
                ' An empty cell counts as "Y" and becomes "N"; any value other than "Y", "N" or
                ' empty is left unchanged.
                If strTmp = "Y" Or strTmp = "" Then
                    flxTax.TextMatrix(flxTax.RowSel, flxTaxCSTCols.ProductTaxNetDisc) = "N"
                ElseIf strTmp = "N" Then
                    flxTax.TextMatrix(flxTax.RowSel, flxTaxCSTCols.ProductTaxNetDisc) = "Y"
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lays both floating editors over the CST and Old CST cells of the current row and shows them,
    ''' but only when blnEnter_Cell is set.
    ''' </summary>
    Private Sub flxTax_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxTax.EnterCell
        Try
            If blnEnter_Cell Then
                ' SetControl moves the grid's current column, so after these two calls the current
                ' cell is the row's Old CST cell; the row itself does not change.
                SetControl(txtflxCST, flxTax.Row, flxTaxCSTCols.ProductCST, flxTax)
                SetControl(txtflxOldCST, flxTax.Row, flxTaxCSTCols.ProductOldCST, flxTax)
                Me.txtflxCST.Visible = True
                Me.txtflxOldCST.Visible = True
                ' SetControl cleared the flag, and setting it again keeps the next cell change
                ' live.
                blnEnter_Cell = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Moves the grid's current cell to iRow, iCol and sizes the control over it. Cell positions
    ''' are in twips and control positions in pixels, taken as 15 twips per pixel: a CellTop of 3000
    ''' with the grid at Top 112 puts the control at 112 + 200 = 312.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            ' Cleared first, so an EnterCell raised by the Row and Col changes below does not move
            ' the editors again.
            blnEnter_Cell = False

            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + (flx.CellTop / 15)
            Control.Left = flx.left + (flx.CellLeft / 15)
            Control.Width = (flx.CellWidth) / 15
            Control.Height = (flx.CellHeight) / 15
            If TypeOf Control Is TextBox Then
                ' Setting the text box raises its TextChanged, which writes the same text back
                ' into the grid cell.
                Control.Text = flx.Text
            ElseIf TypeOf Control Is ComboBox Then
                Control.SelectedIndex = Control.FindString(flx.Text)
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.text <> "" Then
                    Control.value = flx.Text
                End If
            End If
        Catch ex As Exception
            ' The error is also shown in the status box before it is rethrown.
            txtInformation.Text = "ERROR Occured : " + ex.Message
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every keystroke in the editor is written straight into the current row's CST cell, so the
    ''' grid always holds the edited value and no separate commit step is needed.
    ''' </summary>
    Private Sub txtflxCST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtflxCST.TextChanged
        flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductCST) = txtflxCST.Text
    End Sub

    Private Sub txtflxOldCST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtflxOldCST.TextChanged
        flxTax.TextMatrix(flxTax.Row, flxTaxCSTCols.ProductOldCST) = txtflxOldCST.Text
    End Sub

    ''' <summary>
    ''' Discards edits by returning to browse mode; the grid is emptied, not reloaded.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Call SetGridHeaders()
            BrowseState()
            If gStrLocCode <> "HDOF" Then
                cmbLocation.Text = gstrLocationName
                cmbLocation.Enabled = False
            Else
                cmbLocation.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Shared reset to browse mode: disables Edit and Save, frees the location for HDOF users only
    ''' and the division for all (ClearForm locks it again when only one exists), clears the edit
    ''' and editor flags, relabels the view button "&amp;View" so Alt+V works, empties the grid to
    ''' its header and clears the selections through ClearForm.
    ''' </summary>
    Public Function BrowseState() As String
        Try
            With Me
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = False
                .cmbLocation.Enabled = (gStrLocCode = "HDOF")
                .cmbState.Enabled = True
                .cmbDivision.Enabled = True
                mblnEditFlag = False
                blnEnter_Cell = False
                CmdApplyToAll.Text = "&View"
                ' Focus goes to the location combo when it is usable, before ClearForm runs.
                If .cmbLocation.Visible And .cmbLocation.Enabled = True Then
                    .cmbLocation.Focus()
                End If
                .flxTax.Rows = 1
            End With
            GridControls(False)
            ClearForm()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
    Private Sub CmdEdit_ContextMenuChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.ContextMenuChanged

    End Sub

    Private Sub txtflxCST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtflxCST.KeyPress
        ' Both input helpers run on every key with the box's current text, and the same pair
        ' guards all four rate boxes; cmdApply still refuses rates above 100 on its own.
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtflxCST.Text, 9999999.99, 2, False)
        NumericOnly(e, Asc(e.KeyChar), "", txtflxCST.Text, "100")
    End Sub

    Private Sub txtCST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCST.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtCST.Text, 9999999.99, 2, False)
        NumericOnly(e, Asc(e.KeyChar), "", txtCST.Text, "100")
    End Sub

    Private Sub txtOldCST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOldCST.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtOldCST.Text, 9999999.99, 2, False)
        NumericOnly(e, Asc(e.KeyChar), "", txtOldCST.Text, "100")
    End Sub

    Private Sub txtflxOldCST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtflxOldCST.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtflxOldCST.Text, 9999999.99, 2, False)
        NumericOnly(e, Asc(e.KeyChar), "", txtflxOldCST.Text, "100")
    End Sub


    ''' <summary>
    ''' Enter sends focus to the Old CST editor. Left, Up, Down and Right move the grid's current cell
    ''' within its bounds and then call flxTax_EnterCell directly to move the editors, and all other
    ''' keys are left to the text box.
    ''' </summary>
    Private Sub txtflxCST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtflxCST.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtflxOldCST.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then
                Exit Sub
            End If

            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then
                        flxTax.Col = flxTax.Col - 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Up
                    ' Row 1 is the first data row, so Up stops there; Down likewise stops at Rows
                    ' - 1, so Row 4 with Rows of 5 stays at 4.
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Right
                    ' Only the row changes where the editors land, since EnterCell always places
                    ' them on the rate columns of the current row.
                    If flxTax.Col <> flxTax.Cols - 1 Then
                        flxTax.Col = flxTax.Col + 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                    End If
                    flxTax_EnterCell(sender, e)

            End Select
            blnEnter_Cell = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of txtflxCST_KeyDown: Enter sends focus back to the CST editor, and the arrow keys
    ''' move the row in the same way.
    ''' </summary>
    Private Sub txtflxOldCST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtflxOldCST.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtflxCST.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then
                Exit Sub
            End If

            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then
                        flxTax.Col = flxTax.Col - 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then
                        flxTax.Col = flxTax.Col + 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                    End If
                    flxTax_EnterCell(sender, e)

            End Select
            blnEnter_Cell = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so these control-key codes arrive here before the focused
    ''' control sees them. Each shortcut goes through the button's click handler, which repeats its
    ''' own rights and Enabled checks.
    ''' </summary>
    Private Sub frmProductCST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If Asc(e.KeyChar) = 1 Then 'Ctrl+A
            ElseIf Asc(e.KeyChar) = 19 Then 'Ctrl+S
                If CmdSave.Visible = True Then
                    CmdSave_Click(sender, e)
                End If
            ElseIf Asc(e.KeyChar) = 5 Then 'Ctrl+E
                CmdEdit_Click(sender, e)
            ElseIf Asc(e.KeyChar) = 6 Then 'Ctrl+F
            ElseIf Asc(e.KeyChar) = 4 Then 'Ctrl+D
            ElseIf Asc(e.KeyChar) = 18 Then 'Ctrl+R
                CmdCancel_Click(sender, e)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the product combo for the chosen division and location, sorted by name. The combo is
    ''' cleared first, so a failed check leaves it empty, and errors are rethrown wrapped instead of
    ''' being shown in a message box.
    ''' </summary>
    Private Sub cmdGetProducts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetProducts.Click
        Dim dsProduct As DataSet, objBusProduct As BusServices.bsProductInfo
        Dim objUtil As Utilities.Utilities
        Dim strProdArr() As String
        Try
            objUtil = New Utilities.Utilities
            dsProduct = New DataSet
            objBusProduct = New BusServices.bsProductInfo
            CmbProdName.Items.Clear()
            If Me.cmbDivision.SelectedItem Is Nothing Or Me.cmbDivision.Text = "" Then
                MsgBox("Please Select Division", MsgBoxStyle.Information, "Message")
                If cmbDivision.Visible And cmbDivision.Enabled = True Then
                    cmbDivision.Focus()
                End If
                Exit Sub
            End If
            If Me.cmbLocation.SelectedItem Is Nothing Or Me.cmbLocation.Text = "" Then
                MsgBox("Please Select Location", MsgBoxStyle.Information, "Message")
                If cmbLocation.Visible And cmbLocation.Enabled = True Then
                    cmbLocation.Focus()
                End If
                Exit Sub
            End If
            If Not Me.cmbDivision.SelectedItem Is Nothing And Not Me.cmbLocation.SelectedItem Is Nothing Then
                dsProduct = objBusProduct.OpenProducts(gStrCompCode, Me.cmbDivision.SelectedItem.col2, Me.cmbLocation.SelectedItem.col2, "", "", "%", "%")
                ' Sorting the DefaultView and then calling ToTable gives the combo a copy of the
                ' rows in name order.
                dsProduct.Tables(0).DefaultView.Sort = "prod_name"
                strProdArr = New String() {"prod_name", "prod_code", "prod_id", "Prod_Identity"}
                objUtil.Fill_IBISCombo(CmbProdName, dsProduct.Tables(0).DefaultView.ToTable, strProdArr)
            End If
            objUtil = Nothing
            dsProduct = Nothing
            objBusProduct = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A new location makes the product list and grid stale: the product combo is emptied, and the
    ''' grid is cut to the header plus one blank row, which CmdEdit_Click rejects until View is run
    ''' again.
    ''' </summary>
    Private Sub cmbLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectedIndexChanged
        Try
            Me.CmbProdName.Text = ""
            Me.CmbProdName.SelectedIndex = -1
            CmbProdName.Items.Clear()
            flxTax.Rows = 1
            ' Rows = 1 drops the old data first, so the one row added back is blank.
            flxTax.Rows = 2
            txtflxCST.Visible = False
            txtflxOldCST.Visible = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same reset as a location change, here for a new division.
    ''' </summary>
    Private Sub cmbDivision_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDivision.SelectedIndexChanged
        Try
            Me.CmbProdName.Text = ""
            Me.CmbProdName.SelectedIndex = -1
            CmbProdName.Items.Clear()
            flxTax.Rows = 1
            flxTax.Rows = 2
            txtflxCST.Visible = False
            txtflxOldCST.Visible = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + Constants.vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the header CST and Old CST boxes to every grid row, and works only in edit mode. An
    ''' empty box leaves its column alone; a filled box overwrites without asking when that column
    ''' is blank in every row, and otherwise asks first with No as the default. Errors are
    ''' swallowed.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim i As Integer
        Dim blnApplyCST As Boolean
        Dim blnApplyOldCST As Boolean
        Try
            If mblnEditFlag Then
                blnApplyCST = True
                blnApplyOldCST = True
                If (Trim(txtCST.Text) = "" Or Trim(txtCST.Text) = ".") And (Trim(txtOldCST.Text) = "" Or Trim(txtOldCST.Text) = ".") Then
                    MsgBox("CST and Old CST Rate not entered", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                ' An empty box counts as 0 for IsNumeric, while "." alone and values over 100 are
                ' refused, so "100" passes and "100.01" fails.
                If Not IsNumeric(IIf(Not Trim(txtCST.Text) = "", Trim(txtCST.Text), 0)) Or Trim(txtCST.Text) = "." Or Val(txtCST.Text) > 100 Then
                    MsgBox("Invalid CST Rate entered", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                If Not IsNumeric(IIf(Not Trim(txtOldCST.Text) = "", Trim(txtOldCST.Text), 0)) Or Trim(txtOldCST.Text) = "." Or Val(txtOldCST.Text) > 100 Then
                    MsgBox("Invalid Old CST Rate entered", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                ' Any row with a non-blank cell turns off silent apply for that column; after View
                ' every row holds at least "0.00", so a loaded grid always asks first.
                For i = 1 To flxTax.Rows - 1
                    If Not Trim(txtCST.Text) = "" Then
                        If Not Trim(flxTax.TextMatrix(i, flxTaxCSTCols.ProductCST)) = "" Then
                            blnApplyCST = False
                        End If
                    End If
                    If Not Trim(txtOldCST.Text) = "" Then
                        If Not Trim(flxTax.TextMatrix(i, flxTaxCSTCols.ProductOldCST)) = "" Then
                            blnApplyOldCST = False
                        End If
                    End If
                Next i

                If Not Trim(txtCST.Text) = "" Then
                    If Not blnApplyCST Then
                        If MsgBox("Do You want to replace existing CST Rates ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message") = MsgBoxResult.Yes Then
                            blnApplyCST = True
                        End If
                    End If
                Else
                    blnApplyCST = False
                End If

                If Not Trim(txtOldCST.Text) = "" Then
                    If Not blnApplyOldCST Then
                        If MsgBox("Do You want to replace existing Old CST Rates ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message") = MsgBoxResult.Yes Then
                            blnApplyOldCST = True
                        End If
                    End If
                Else
                    blnApplyOldCST = False
                End If

                For i = 1 To flxTax.Rows - 1
                    If blnApplyCST Then
                        ' Values are stored as two-decimal text: "7" becomes "7.00", "12.5"
                        ' becomes "12.50", and "0" becomes "0.00".
                        flxTax.TextMatrix(i, flxTaxCSTCols.ProductCST) = IIf(Val(txtCST.Text) = 0, "0.00", Format(Val(txtCST.Text), "#0.00"))
                    End If
                    If blnApplyOldCST Then
                        flxTax.TextMatrix(i, flxTaxCSTCols.ProductOldCST) = IIf(Val(txtOldCST.Text) = 0, "0.00", Format(Val(txtOldCST.Text), "#0.00"))
                    End If
                Next i

                If blnApplyCST Then
                    ' When an editor is showing it is updated too, and its TextChanged then writes
                    ' the same value into the current row, which keeps editor and grid in step.
                    If txtflxCST.Visible = True Then
                        txtflxCST.Text = Format(Trim(txtCST.Text), "#0.00")
                    End If
                End If

                If blnApplyOldCST Then
                    If txtflxOldCST.Visible = True Then
                        txtflxOldCST.Text = Format(Trim(txtOldCST.Text), "#0.00")
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' In browse mode, typed keys feed FlexFind as a search on the grid, and the "Searching For:"
    ''' label stays shown while the criteria label has text.
    ''' </summary>
    Private Sub flxTax_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxTax.KeyPressEvent
        If flxTax.Rows > 1 Then
            If Not mblnEditFlag Then
                lblSearch.Visible = True
                lblSearchCriteria.Visible = True
                FlexFind(flxTax, lblSearchCriteria, e.keyAscii)
                If Len(lblSearchCriteria.Text) = 0 Then
                    lblSearch.Visible = False
                End If
            End If
        End If
    End Sub
End Class

Imports System.Data.SqlClient
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when any row of dsInsert matches an existing scheme, or conflicts with one,
    ''' over the period from dtpfrom_dt to dtpupto_dt. It returns False only when every row passes
    ''' both checks. The result starts as True and is cleared only after the loop completes, so an
    ''' early jump to Extend keeps it True. For example, with two rows where only the second
    ''' matches, the first passes and the second shows a message. The function then returns True
    ''' without checking any further rows.
    ''' </summary>
    Public Function IsDuplicateScheme(ByVal dsInsert As DataSet) As Boolean
        'To check whether same entery exists in DB  
        Dim blnFlag As Boolean = True
        Dim objScheme As BusServices.bsBonusMaster = New BusServices.bsBonusMaster
        Dim dsSlabValue As New DataSet
        Dim dsDupData As New DataSet
        Dim strAccountId As String
        Dim strLocationId As String
        Dim strProductId As String
        Dim strCustTypeId As String
        Dim strCustTypeTax As String
        Dim intColCnt As Integer
        Try
            ' Rows are checked in order, each as its own combination of product, location,
            ' customer type and account, and the first row that fails ends the whole check.
            For intColCnt = 0 To dsInsert.Tables(0).Rows.Count - 1
                'if Product is selected then check for the duplicate scheme
                If Trim(dsInsert.Tables(0).Rows(intColCnt).Item("PROD_ID")) <> "NULL" Then
                    strProductId = Trim(dsInsert.Tables(0).Rows(intColCnt).Item("PROD_ID"))
                Else
                    strProductId = ""
                End If
                'if Location is selected then check for the duplicate scheme
                If Trim(dsInsert.Tables(0).Rows(intColCnt).Item("LOC_ID")) <> "NULL" Then
                    strLocationId = Trim(dsInsert.Tables(0).Rows(intColCnt).Item("LOC_ID"))
                Else
                    strLocationId = ""
                End If
                'if Customer Type Id is selected then check for the duplicate scheme
                If Trim(dsInsert.Tables(0).Rows(intColCnt).Item("CUST_TYPE_ID")) <> "NULL" Then
                    strCustTypeId = Trim(dsInsert.Tables(0).Rows(intColCnt).Item("CUST_TYPE_ID"))
                Else
                    strCustTypeId = ""
                End If
                'if Account Id is selected then check for the duplicate scheme
                If Trim(dsInsert.Tables(0).Rows(intColCnt).Item("ACC_ID")) <> "NULL" Then
                    strAccountId = Trim(dsInsert.Tables(0).Rows(intColCnt).Item("ACC_ID"))
                    strCustTypeTax = Trim(dsInsert.Tables(0).Rows(intColCnt).Item("TAX_BASE"))
                Else
                    strAccountId = ""
                    strCustTypeTax = ""
                End If
                'if conflicting record exists than check it is same or not
                dsDupData = objScheme.IsSchemeExists((Me.cmbscheme_type.SelectedItem.col2), Me.dtpfrom_dt.Value, (strProductId), (strLocationId), (strAccountId), (strCustTypeId), (strCustTypeTax), Me.dtpupto_dt.Value, False, "")
                ' Only the first matching row's SCHEME_NO is reported, even if several existing
                ' schemes match.
                If dsDupData.Tables(0).DefaultView.Count > 0 Then
                    ' The message names the product through PROD_NAME only when the row has a
                    ' product. Otherwise it gives just the scheme number.
                    If Trim(dsInsert.Tables(0).Rows(intColCnt).Item("PROD_ID")) = "NULL" Then
                        MsgBox("Scheme already exists in Scheme No: " & Trim(dsDupData.Tables(0).DefaultView.Item(0).Item("SCHEME_NO")) & " for the entered period.", MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox("Scheme for the product: " & Trim(dsInsert.Tables(0).Rows(intColCnt).Item("PROD_NAME")) & " already exists in Scheme No: " & Trim(dsDupData.Tables(0).DefaultView.Item(0).Item("SCHEME_NO")) & " for the entered period.", MsgBoxStyle.Information, "Message")
                    End If
                    ' Jumping to Extend skips the rest of the loop and the reset of blnFlag, so
                    ' the function returns True and later rows are never checked.
                    GoTo Extend
                End If
                'if same record does not exists than check for the conflicting record
                dsSlabValue = objScheme.ValidateForValueDiscountScheme(Me.cmbscheme_type.SelectedItem.col2, (strLocationId), (strAccountId), (strCustTypeId), (strCustTypeTax), Me.dtpfrom_dt.Value, Me.dtpupto_dt.Value)
                If dsSlabValue.Tables(0).DefaultView.Count > 0 Then
                    MsgBox("Scheme Conflict with scheme No " & dsSlabValue.Tables(0).DefaultView.Item(0).Item("SCHEME_NO"))
                    GoTo Extend
                End If
            Next
            ' Reached only when every row passed both checks. An empty first table also reaches
            ' here, giving False.
            blnFlag = False
            dsSlabValue = Nothing
            dsDupData = Nothing
        Catch ex As Exception
            ' Any failure, including a missing column or an unselected scheme type, is rethrown as
            ' an ApplicationException. Its message adds the form's type name and the failing
            ' method's name, so the caller must handle it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
Extend:
        Return blnFlag
    End Function
    ''' <summary>
    ''' Resets the form to a blank entry state. It empties the scheme type, slab and value fields,
    ''' sets both dates to the login date, clears the tick and value columns in the grids and
    ''' restores their default colours. Any exception is swallowed, so a failure part-way leaves the
    ''' later resets unapplied with no message.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '***************************************************************************************
        'function name  :  cmdCancel_Click
        'Description    :  To refresh the controls
        'Parameters     :  sender, e
        '***************************************************************************************
        Dim intRowCountLoop As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid
        Try
            'Fields
            Me.cmbscheme_type.SelectedIndex = -1
            Me.cmbscheme_type.Text = ""
            Me.dtpfrom_dt.Value = gStrLoginDate
            Me.dtpupto_dt.Value = gStrLoginDate
            Me.txtFromSlab.Text = ""
            Me.txtUptoSlab.Text = ""
            Me.txtFreeValue.Text = ""
            Me.txtBaseValue.Text = ""
            ' Product grid columns 4 to 8 are cleared in every data row, while columns 0 to 3 keep
            ' their contents.
            For intRowCountLoop = 1 To Me.FlxProduct.Rows - 1
                Me.FlxProduct.set_TextMatrix(intRowCountLoop, 6, "")
                Me.FlxProduct.set_TextMatrix(intRowCountLoop, 7, "")
                Me.FlxProduct.set_TextMatrix(intRowCountLoop, 4, "")
                Me.FlxProduct.set_TextMatrix(intRowCountLoop, 5, "")
                Me.FlxProduct.set_TextMatrix(intRowCountLoop, 8, "")
                ' Setting Row moves the selection to that row, and ColSel = 0 stretches it back to
                ' the first column. With flexFillRepeat, the colour assignments then apply to
                ' every selected cell, and flexHighlightNever stops the selection highlight from
                ' hiding those colours.
                FgdBillDetail = Me.FlxProduct
                With FgdBillDetail
                .Row = intRowCountLoop
                .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                .ColSel = 0
                .CellForeColor = Color.Black
                .CellBackColor = Color.White
                End With
                FgdBillDetail = Nothing
            Next
            ' Customer type and location ticks live in column 3. Clearing them and restoring black
            ' on white undoes the marking applied by the double-click and space-bar handlers.
            For intRowCountLoop = 1 To Me.FlxCustType.Rows - 1
                Me.FlxCustType.set_TextMatrix(intRowCountLoop, 3, "")
                FgdBillDetail = Me.FlxCustType
                With FgdBillDetail
                .Row = intRowCountLoop
                .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                .ColSel = 0
                .CellForeColor = Color.Black
                .CellBackColor = Color.White
                End With
                FgdBillDetail = Nothing
            Next
            For intRowCountLoop = 1 To Me.FlxLocation.Rows - 1
                Me.FlxLocation.set_TextMatrix(intRowCountLoop, 3, "")
                FgdBillDetail = Me.FlxLocation
                With FgdBillDetail
                .Row = intRowCountLoop
                .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                .ColSel = 0
                .CellForeColor = Color.Black
                .CellBackColor = Color.White
                End With
                FgdBillDetail = Nothing
            Next
            ' Customer ticks in column 7 are cleared before the grid is resized below.
            For intRowCountLoop = 1 To Me.FlxCustomer.Rows - 1
                Me.FlxCustomer.set_TextMatrix(intRowCountLoop, 7, "")
            Next
            ' With all tick columns cleared, every select-all box is set back to True, matching
            ' what the grid handlers set when nothing is ticked.
            Me.chkSelectAllCustomers.Checked = True
            Me.chkSelectAllLocations.Checked = True
            Me.chkSelectAllCustTypes.Checked = True
            ' Shrinking the customer grid to its header row and regrowing it to two rows drops
            ' every customer row and leaves one empty data row.
            Me.FlxCustomer.Rows = 1
            Me.FlxCustomer.Rows = 2
            Me.chkIsExclusive.Checked = False
            Me.chkOrderBased.Checked = False
            Me.icmbLocation.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the tick column (3) of the location grid toggles the row's Y mark. Clicks on
    ''' any other column do nothing.
    ''' </summary>
    Private Sub FlxLocation_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxLocation.DblClick
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid

        Try
            If Me.FlxLocation.Col = 3 Then
                If Me.FlxLocation.get_TextMatrix(Me.FlxLocation.Row, 3) <> "Y" Then
                    Me.FlxLocation.set_TextMatrix(Me.FlxLocation.Row, 3, "Y")
                    ' The customer view's filter is cleared in both branches, so SelectCustomers
                    ' is always called with an unfiltered view, whichever way the tick went.
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                Else
                    Me.FlxLocation.set_TextMatrix(Me.FlxLocation.Row, 3, "")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                End If
                SelectCustomers()
                FgdBillDetail = Me.FlxLocation
                ' The row is coloured by reading the mark back after the toggle: dark blue on
                ' light grey when ticked, black on white when not. The colour covers the span from
                ' the current column back to column 0.
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 3) = "Y" Then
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
                FgdBillDetail = Nothing

                ' The scan sets the select-all box True for each unticked row and stops at the
                ' first ticked one, leaving it False. For example, with three rows and only row 2
                ' ticked, row 1 sets True, row 2 sets False and the loop exits. With no ticks, the
                ' box ends True.
                For intRowCount = 1 To Me.FlxLocation.Rows - 1
                    If Me.FlxLocation.get_TextMatrix(intRowCount, 3) = "Y" Then
                        Me.chkSelectAllLocations.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllLocations.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are reported from Err.Description in a critical message box rather than
            ' rethrown.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' The space bar (key code 32) toggles the current row's location tick just as a double-click
    ''' does, but on whichever column is current. Any other key feeds the type-to-search.
    ''' </summary>
    Private Sub FlxLocation_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlxLocation.KeyPressEvent
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid
        Try
            If e.keyAscii = 32 Then
                If Me.FlxLocation.get_TextMatrix(Me.FlxLocation.Row, 3) <> "Y" Then
                    Me.FlxLocation.set_TextMatrix(Me.FlxLocation.Row, 3, "Y")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                Else
                    Me.FlxLocation.set_TextMatrix(Me.FlxLocation.Row, 3, "")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                End If
                SelectCustomers()
                FgdBillDetail = Me.FlxLocation
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 3) = "Y" Then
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
                FgdBillDetail = Nothing

                For intRowCount = 1 To Me.FlxLocation.Rows - 1
                    If Me.FlxLocation.get_TextMatrix(intRowCount, 3) = "Y" Then
                        Me.chkSelectAllLocations.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllLocations.Checked = True
                    End If
                Next
            Else
                ' Search runs only when there is at least one data row below the header. FlexFind
                ' receives the grid, the criteria label and the key code, and afterwards the
                ' Search label is hidden if the criteria text is empty.
                If Me.FlxLocation.Rows > 1 Then
                    lblSearchLoc.Visible = True
                    lblSearchCriteriaLoc.Visible = True
                    FlexFind(Me.FlxLocation, Me.lblSearchCriteriaLoc, e.keyAscii)
                    If Len(Me.lblSearchCriteriaLoc.Text) = 0 Then
                        lblSearchLoc.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")

        End Try
    End Sub

    ''' <summary>
    ''' Customer ticks live in column 7. Unlike the location and customer type grids, toggling a
    ''' customer leaves dsCustomers and SelectCustomers untouched.
    ''' </summary>
    Private Sub FlxCustomer_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxCustomer.DblClick
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid

        Try
            If Me.FlxCustomer.Col = 7 Then
                If Me.FlxCustomer.get_TextMatrix(Me.FlxCustomer.Row, 7) <> "Y" Then
                    Me.FlxCustomer.set_TextMatrix(Me.FlxCustomer.Row, 7, "Y")
                Else
                    Me.FlxCustomer.set_TextMatrix(Me.FlxCustomer.Row, 7, "")
                End If
                FgdBillDetail = Me.FlxCustomer
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 7) = "Y" Then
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
                FgdBillDetail = Nothing

                ' This is the same scan as for locations: chkSelectAllCustomers ends False if any
                ' customer row is ticked and True if none are.
                For intRowCount = 1 To Me.FlxCustomer.Rows - 1
                    If Me.FlxCustomer.get_TextMatrix(intRowCount, 7) = "Y" Then
                        Me.chkSelectAllCustomers.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllCustomers.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' The space bar toggles column 7 of the current customer row whatever column is current. Other
    ''' keys search the customer grid using the customer search labels.
    ''' </summary>
    Private Sub FlxCustomer_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlxCustomer.KeyPressEvent
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid
        Try
            If e.keyAscii = 32 Then
                If Me.FlxCustomer.get_TextMatrix(Me.FlxCustomer.Row, 7) <> "Y" Then
                    Me.FlxCustomer.set_TextMatrix(Me.FlxCustomer.Row, 7, "Y")
                Else
                    Me.FlxCustomer.set_TextMatrix(Me.FlxCustomer.Row, 7, "")
                End If
                FgdBillDetail = Me.FlxCustomer
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 7) = "Y" Then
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
                FgdBillDetail = Nothing

                For intRowCount = 1 To Me.FlxCustomer.Rows - 1
                    If Me.FlxCustomer.get_TextMatrix(intRowCount, 7) = "Y" Then
                        Me.chkSelectAllCustomers.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllCustomers.Checked = True
                    End If
                Next
            Else
                ' After cmdCancel_Click the grid holds a single empty data row, so Rows is still
                ' greater than 1 and typing still reaches FlexFind.
                If Me.FlxCustomer.Rows > 1 Then
                    lblSearchCust.Visible = True
                    lblSearchCriteriaCust.Visible = True
                    FlexFind(Me.FlxCustomer, Me.lblSearchCriteriaCust, e.keyAscii)
                    If Len(Me.lblSearchCriteriaCust.Text) = 0 Then
                        lblSearchCust.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")

        End Try
    End Sub

    ''' <summary>
    ''' Customer type ticks use column 3. Like location ticks, each toggle clears the customer
    ''' view's filter and then calls SelectCustomers.
    ''' </summary>
    Private Sub FlxCustType_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxCustType.DblClick
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid

        Try
            If Me.FlxCustType.Col = 3 Then
                If Me.FlxCustType.get_TextMatrix(Me.FlxCustType.Row, 3) <> "Y" Then
                    Me.FlxCustType.set_TextMatrix(Me.FlxCustType.Row, 3, "Y")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                Else
                    Me.FlxCustType.set_TextMatrix(Me.FlxCustType.Row, 3, "")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                End If
                SelectCustomers()
                FgdBillDetail = Me.FlxCustType
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 3) = "Y" Then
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
                FgdBillDetail = Nothing

                ' chkSelectAllCustTypes ends False if any customer type row is ticked and True if
                ' none are.
                For intRowCount = 1 To Me.FlxCustType.Rows - 1
                    If Me.FlxCustType.get_TextMatrix(intRowCount, 3) = "Y" Then
                        Me.chkSelectAllCustTypes.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllCustTypes.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' The space bar toggles the current customer type row regardless of column. Other keys are
    ''' ignored, since this grid has no type-to-search branch.
    ''' </summary>
    Private Sub FlxCustType_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlxCustType.KeyPressEvent
        Dim intRowCount As Integer
        Dim FgdBillDetail As AxMSFlexGridLib.AxMSFlexGrid
        Try
            If e.keyAscii = 32 Then
                If Me.FlxCustType.get_TextMatrix(Me.FlxCustType.Row, 3) <> "Y" Then
                    Me.FlxCustType.set_TextMatrix(Me.FlxCustType.Row, 3, "Y")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                Else
                    Me.FlxCustType.set_TextMatrix(Me.FlxCustType.Row, 3, "")
                    dsCustomers.Tables(0).DefaultView.RowFilter = ""
                End If
                SelectCustomers()
                FgdBillDetail = Me.FlxCustType
                With FgdBillDetail
                    If .get_TextMatrix(.Row, 3) = "Y" Then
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
                FgdBillDetail = Nothing

                For intRowCount = 1 To Me.FlxCustType.Rows - 1
                    If Me.FlxCustType.get_TextMatrix(intRowCount, 3) = "Y" Then
                        Me.chkSelectAllCustTypes.Checked = False
                        Exit For
                    Else
                        Me.chkSelectAllCustTypes.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            ' As in the other grid handlers, failures are shown to the user and not passed on.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class

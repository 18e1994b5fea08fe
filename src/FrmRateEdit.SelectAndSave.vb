Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    Private Sub fgrBatch_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgrBatch.DblClick
        Try
            With Me
                ' A double-click on the header row (row 0), outside the first column, sorts the
                ' grid instead of loading a batch. The grid is hidden while FlexSort runs and
                ' shown again afterwards.
                If .fgrBatch.MouseRow = 0 And .fgrBatch.MouseCol <> 0 Then
                    .fgrBatch.Visible = False
                    FlexSort(fgrBatch)
                    .fgrBatch.Visible = True
                    Exit Sub
                End If
                If mblnEditFlag = True Then
                    ' Both manufacturer combos are cleared first, so a name or type from the new
                    ' row that is not in the list cannot leave the previous batch's selection in
                    ' place.
                    icmbmanuf_name.Text = ""
                    icmbmanuf_type.Text = ""
                    icmbmanuf_name.SelectedIndex = -1
                    icmbmanuf_type.SelectedIndex = -1
                    txtbatch_id.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 4)
                    ' A specific state id in column 3 checks only that state and leaves the list
                    ' editable. The button text is set before the call so that cmdSelectAll_Click
                    ' takes its "deselect" branch.
                    If .fgrBatch.TextMatrix(.fgrBatch.Row, 3) <> "ALL" Then
                        Me.cmdSelectAll.Text = "Deselect All &States"
                        Me.cmdSelectAll_Click(.fgrBatch.TextMatrix(.fgrBatch.Row, 3))
                        Me.lstState.Enabled = True
                    Else
                        ' For "ALL", the text is set so that cmdSelectAll_Click takes its "select
                        ' all" branch, which checks every state and ignores the id passed in. The
                        ' list is then locked.
                        Me.cmdSelectAll.Text = "Select All &States"
                        Me.cmdSelectAll_Click(gStrLocState)
                        Me.lstState.Enabled = False
                    End If
                    If .fgrBatch.TextMatrix(.fgrBatch.Row, 5) <> "" Then
                        ' The picker's Checked flag marks whether a manufacturing date exists; an
                        ' empty cell clears it instead of writing a date. The cell's dd/MM/yyyy text
                        ' goes in as a date: Mono's MM/yyyy pickers parse their Text in that format only.
                        medmfg_date.Value = CDate(.fgrBatch.TextMatrix(.fgrBatch.Row, 5))
                        medmfg_date.Checked = True
                    Else
                        medmfg_date.Checked = False
                    End If
                    If .fgrBatch.TextMatrix(.fgrBatch.Row, 6) <> "" Then
                        medexp_date.Value = CDate(.fgrBatch.TextMatrix(.fgrBatch.Row, 6))
                    Else
                        medexp_date.Checked = False
                    End If
                    ' Prices and rates are copied as text; they are converted to numbers only when
                    ' AddfData writes them into Double columns.
                    txtmrp.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 7)
                    txtued.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 8)
                    txtnrp.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 9)
                    txttrf.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 10)
                    icmbmanuf_name.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 11)
                    icmbmanuf_type.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 21)
                    txtrate.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 12)
                    txtrate1.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 13)
                    txtrate2.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 14)
                    txtrate3.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 15)
                    txtrate4.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 16)
                    txtrate5.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 17)
                    txtrate6.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 18)
                    txtrate7.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 19)
                    txtrate8.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 20)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Two modes, chosen by the button's current caption. On "Deselect All &amp;States" it unchecks
    ''' every state, then rechecks the one whose second column equals the trimmed id. Otherwise it
    ''' checks every state. In both cases it flips the caption, so a later call works as a toggle.
    ''' </summary>
    Sub cmdSelectAll_Click(ByVal StrState_ID As String)
        Try
            Dim I As Integer
            With Me
                If .cmdSelectAll.Text = "Deselect All &States" Then
                    For I = 0 To .lstState.Items.Count - 1
                        .lstState.Items(I).Checked = False
                        ' The match is exact after trimming only the argument; an id that matches
                        ' no item leaves every state unchecked.
                        If Trim(StrState_ID) = lstState.Items(I).SubItems(1).Text Then
                            .lstState.Items(I).Checked = True
                        End If
                    Next
                    .cmdSelectAll.Text = "Select All &States"
                Else
                    For I = 0 To .lstState.Items.Count - 1
                        .lstState.Items(I).Checked = True
                    Next
                    .cmdSelectAll.Text = "Deselect All &States"
                End If
            End With
        Catch ex As Exception
            ' Errors are rethrown with the form's type name and the failing method's name
            ' appended. Callers such as fgrBatch_DblClick then show them in their own message box.
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            With Me
                ' Both a product and a location must be chosen before ListData fills the batch
                ' grid; each missing one stops with its own message.
                If Trim(.icmbprod_name.Text) = "" Then
                    MsgBox("Select Product Code ", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                If .IbisLocation.Text <> "" Then
                    ListData()
                Else
                    MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as cmdSelectAll_Click but on the location list: in "deselect" mode only
    ''' the location whose second column matches StrLocId stays checked, and otherwise all locations
    ''' are checked.
    ''' </summary>
    Private Sub cmdLocationsClick(ByVal StrLocId As String)
        Try
            Dim I As Integer
            With Me
                If .cmdLocations.Text = "Deselect All &Locations" Then
                    For I = 0 To .lvwLocation.Items.Count - 1
                        .lvwLocation.Items(I).Checked = False
                        If Trim(StrLocId) = lvwLocation.Items(I).SubItems(1).Text Then
                            .lvwLocation.Items(I).Checked = True
                        End If
                    Next
                    .cmdLocations.Text = "Select All &Locations"
                Else
                    For I = 0 To .lvwLocation.Items.Count - 1
                        .lvwLocation.Items(I).Checked = True
                    Next
                    .cmdLocations.Text = "Deselect All &Locations"
                End If
            End With
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub cmdLocations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocations.Click
        Try
            Dim I As Integer
            With Me
                ' A plain toggle driven by the caption. Unlike cmdLocationsClick, no single
                ' location is kept checked when deselecting.
                If .cmdLocations.Text = "Deselect All &Locations" Then
                    For I = 0 To .lvwLocation.Items.Count - 1
                        lvwLocation.Items(I).Checked = False
                    Next
                    .cmdLocations.Text = "Select All &Locations"
                Else
                    For I = 0 To .lvwLocation.Items.Count - 1
                        lvwLocation.Items(I).Checked = True
                    Next
                    .cmdLocations.Text = "Deselect All &Locations"
                End If
            End With
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim DsData As DataSet
        Dim Dsfdata As DataSet
        Dim DsState As DataSet
        Dim StrMsg As String
        Dim objBatchMaster As BusServices.bsBatchMaster
        Dim TrnFlag As Boolean = True
        ' The save runs only when saving is permitted and the button is enabled.
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        ' The save stops unless the system date format check passes. AddfData formats dates as
        ' dd/MM/yyyy and parses a day/month/year string with CType, which follows the current
        ' culture.
        If Not (Main.isSystemDateFormatDDMMYYYY(False)) Then
            Exit Sub
        End If
        DsData = New DataSet
        Dsfdata = New DataSet
        DsState = New DataSet
        objBatchMaster = New BusServices.bsBatchMaster
        Try
            ' No clears the form without saving. Cancel leaves everything as it is. Only Yes
            ' validates and saves.
            Select Case MsgBox("Save ?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    ' No
                    Call ClearForm()
                    Exit Sub
                Case MsgBoxResult.Cancel
                    ' Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    'Yes
                    If ValidateForm() = False Then
                        DsData = Nothing
                        Dsfdata = Nothing
                        DsState = Nothing
                        Exit Sub
                    End If
                    txtInformation.Text = "Saving The Information..."
                    Me.Cursor = Cursors.AppStarting
                    ' GetData adds a "Batch" table with one row per grid row marked "Y" in column
                    ' 1, so zero rows means no batch was ticked.
                    DsData = GetData(DsData)
                    If DsData.Tables(0).Rows.Count = 0 Then
                        MsgBox("Please Select Atleast One Batch", MsgBoxStyle.Information, "Message")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Location and state selections are packed into their own datasets and sent to
                    ' UpdateData together with the batch rows, in the order that call expects.
                    Dsfdata = Addlocation(Dsfdata)
                    DsState = AddState(DsState)
                    StrMsg = objBatchMaster.UpdateData(gStrCompCode, gStrLOBCode, gstrUserId, gStrLOBYear, gStrLoginDate, DsData, Dsfdata, DsState, gStrLocCode, gstrSystemIPAddress)
                    ' A non-empty message from UpdateData is treated as completion. The form is
                    ' reset so that a new product and location must be chosen. An empty message
                    ' leaves the form and its selections untouched.
                    If StrMsg <> "" Then
                        MsgBox(StrMsg, MsgBoxStyle.Information, "Message")
                        DsData = Nothing
                        Dsfdata = Nothing
                        DsState = Nothing
                        objBatchMaster = Nothing
                        mblnEditFlag = False
                        BrowseState()
                        ClearForm()
                        icmbprod_name.Text = ""
                        cmbProdCode.Text = ""
                        IbisLocation.Text = ""
                        icmbprod_name.SelectedIndex = -1
                        cmbProdCode.SelectedIndex = -1
                        IbisLocation.SelectedIndex = -1
                        icmbprod_name.Enabled = True
                        cmbProdCode.Enabled = True
                        IbisLocation.Enabled = True
                        cmdView.Enabled = True
                        CmdSave.Enabled = False
                        ' TrnFlag is never changed in this method, so CmdEdit follows mblnCanEdit.
                        CmdEdit.Enabled = TrnFlag And mblnCanEdit
                        ' One row is kept, which leaves only the header row in the grid.
                        fgrBatch.Rows = 1
                        cmbProdCode.Focus()
                        ' Focus moves twice; it ends on the product name combo.
                        icmbprod_name.Focus()
                    End If
                    Me.Cursor = Cursors.Default
            End Select
            DsData = Nothing
            Dsfdata = Nothing
            DsState = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            DsData = Nothing
            Dsfdata = Nothing
            DsState = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty "Batch" table schema, adds it to the given dataset, and hands that dataset
    ''' to AddfData to fill. The dataset passed in must not already contain a table, because
    ''' AddfData writes into Tables(0).
    ''' </summary>
    Public Function GetData(ByVal ds As DataSet) As DataSet
        Dim table As DataTable
        Try
            table = New DataTable
            With table.Columns
                .Add("PROD_ID", Type.GetType("System.String"))
                .Add("PROD_NAME", Type.GetType("System.String"))
                .Add("LOC_ID", Type.GetType("System.String"))
                .Add("COM_ID", Type.GetType("System.String"))
                .Add("LOB_ID", Type.GetType("System.String"))
                .Add("BATCH_ID", Type.GetType("System.String"))
                .Add("BATCH_HOLD", Type.GetType("System.String"))
                .Add("TAX_PAID", Type.GetType("System.String"))
                .Add("MFG_DATE", Type.GetType("System.String"))
                ' The date columns accept DBNull because AddfData writes them only for products
                ' whose fourth combo column is "Y"; for other products they stay null.
                .Item("MFG_DATE").AllowDBNull = True
                .Add("EXP_DATE", Type.GetType("System.String"))
                .Item("EXP_DATE").AllowDBNull = True
                .Add("MFG_NAME", Type.GetType("System.String"))
                .Add("MFG_TYPE", Type.GetType("System.String"))
                ' Price and rate columns are Double. AddfData assigns strings to them, and the
                ' DataRow converts each one. Text that cannot be converted throws, and the error
                ' is rethrown below with the method name.
                .Add("MRP", Type.GetType("System.Double"))
                .Add("UED", Type.GetType("System.Double"))
                .Add("NRP", Type.GetType("System.Double"))
                .Add("TRF", Type.GetType("System.Double"))
                .Add("RATE1", Type.GetType("System.Double"))
                .Add("RATE2", Type.GetType("System.Double"))
                .Add("RATE3", Type.GetType("System.Double"))
                .Add("RATE4", Type.GetType("System.Double"))
                .Add("RATE5", Type.GetType("System.Double"))
                .Add("RATE6", Type.GetType("System.Double"))
                .Add("RATE7", Type.GetType("System.Double"))
                .Add("RATE8", Type.GetType("System.Double"))
                .Add("RATE9", Type.GetType("System.Double"))
            End With
            table.TableName = "Batch"
            ds.Tables.Add(table)
            Return AddfData(ds)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Fills the first table of dsfdata with one row per grid row ticked "Y" in column 1. Every row
    ''' carries the same product, location, tax flag, dates, manufacturer and prices from the
    ''' fields; only BATCH_ID comes from the grid. When the product or location combo has no
    ''' selected item, no row is added and the function returns Nothing, so the caller's row count
    ''' check raises an error that its catch displays.
    ''' </summary>
    Public Function AddfData(ByVal dsfdata As DataSet) As DataSet
        Dim I As Integer
        Dim rw As DataRow
        Dim Str As String
        Try
            ' The outer check matters because IIf evaluates both branches. SelectedItem.col2 below
            ' is read even when the text is empty, so a missing item would throw.
            If Not IsNothing(icmbprod_name.SelectedItem) And Not IsNothing(IbisLocation.SelectedItem) Then
                Dim objutil As Utilities.Utilities
                objutil = New Utilities.Utilities
                ' The loop starts at row 0, the header row, which is never "Y" unless its text
                ' happens to be.
                For I = 0 To fgrBatch.Rows - 1
                    If fgrBatch.TextMatrix(I, 1) = "Y" Then
                        rw = dsfdata.Tables(0).NewRow
                        rw("PROD_ID") = IIf(icmbprod_name.Text = "", "", icmbprod_name.SelectedItem.col2)
                        rw("PROD_NAME") = IIf(icmbprod_name.Text = "", "", icmbprod_name.Text)
                        rw("LOC_ID") = IIf(IbisLocation.Text = "", "", IbisLocation.SelectedItem.col2)
                        rw("COM_ID") = gStrCompCode
                        rw("LOB_ID") = gStrLOBCode
                        rw("BATCH_ID") = fgrBatch.TextMatrix(I, 4)
                        ' Every saved batch is written as not on hold; no field on this form
                        ' changes that.
                        rw("BATCH_HOLD") = "N"
                        If chkTaxPaid.Checked = True Then
                            rw("TAX_PAID") = "Y"
                        Else
                            rw("TAX_PAID") = "N"
                        End If
                        ' Dates are stored only for products flagged "Y" in the combo's col4. For
                        ' other products both date columns stay DBNull rather than empty.
                        If (icmbprod_name.SelectedItem.col4 = "Y") Then
                            If medmfg_date.Checked = True Then
                                rw("MFG_DATE") = Format(medmfg_date.Value, "dd/MM/yyyy")
                            Else
                                rw("MFG_DATE") = ""
                            End If
                            If medexp_date.Checked = True Then
                                ' The expiry picker's own day is discarded. The day comes from
                                ' MthLDate for the picker's month and year, and the string is
                                ' built as day/month/year without zero padding. For month 3 of
                                ' year Y, with MthLDate returning 31, Str is "31/3/Y"; it is
                                ' parsed and then reformatted as "31/03/Y".
                                Str = objutil.MthLDate(DateAndTime.Month(medexp_date.Value), DateAndTime.Year(medexp_date.Value)) & "/" & Month(medexp_date.Value) & "/" & Year(medexp_date.Value)
                                rw("EXP_DATE") = Format(CType(Str, Date), "dd/MM/yyyy")
                            Else
                                rw("EXP_DATE") = ""
                            End If
                        End If
                        ' The manufacturer code is taken from col2 of the selected item, not from
                        ' the typed text. Text that matches no list entry therefore saves as an
                        ' empty string.
                        If Not IsNothing(icmbmanuf_name.SelectedItem) Then
                            rw("MFG_NAME") = IIf(icmbmanuf_name.Text = "", "", icmbmanuf_name.SelectedItem.col2)
                        Else
                            rw("MFG_NAME") = ""
                        End If
                        If Not IsNothing(icmbmanuf_type.SelectedItem) Then
                            rw("MFG_TYPE") = IIf(icmbmanuf_type.Text = "", "", icmbmanuf_type.SelectedItem.col2)
                        Else
                            rw("MFG_TYPE") = ""
                        End If
                        ' Blank price boxes are saved as 0, not null, for MRP, UED, NRP, TRF and
                        ' RATE1 to RATE4.
                        rw("MRP") = IIf(txtmrp.Text = "", "0", txtmrp.Text)
                        rw("UED") = IIf(txtued.Text = "", "0", txtued.Text)
                        rw("NRP") = IIf(txtnrp.Text = "", "0", txtnrp.Text)
                        rw("TRF") = IIf(txttrf.Text = "", "0", txttrf.Text)
                        rw("RATE1") = IIf(txtrate.Text = "", "0", txtrate.Text)
                        rw("RATE2") = IIf(txtrate1.Text = "", "0", txtrate1.Text)
                        rw("RATE3") = IIf(txtrate2.Text = "", "0", txtrate2.Text)
                        rw("RATE4") = IIf(txtrate3.Text = "", "0", txtrate3.Text)
                        ' RATE5 to RATE9 are written as a group. If all five boxes are blank they
                        ' stay DBNull, but if any one has a value the blank ones become 0. For
                        ' example, only txtrate6 set to 12 gives RATE7 = 12 and RATE5, RATE6,
                        ' RATE8 and RATE9 = 0.
                        If txtrate4.Text <> "" Or txtrate5.Text <> "" Or txtrate6.Text <> "" Or txtrate7.Text <> "" Or txtrate8.Text <> "" Then
                            rw("RATE5") = IIf(txtrate4.Text = "", "0", txtrate4.Text)
                            rw("RATE6") = IIf(txtrate5.Text = "", "0", txtrate5.Text)
                            rw("RATE7") = IIf(txtrate6.Text = "", "0", txtrate6.Text)
                            rw("RATE8") = IIf(txtrate7.Text = "", "0", txtrate7.Text)
                            rw("RATE9") = IIf(txtrate8.Text = "", "0", txtrate8.Text)
                        End If
                        ' The row is added only after every column has been assigned, so a
                        ' conversion failure leaves the table without a partial row for that
                        ' batch.
                        dsfdata.Tables(0).Rows.Add(rw)
                    End If
                Next
                Return dsfdata
            End If
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
End Class

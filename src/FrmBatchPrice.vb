Imports Utilities.Utilities
Imports BusServices
Imports BusServices.bsBatchMaster
Imports BusServices.WsBatch
Imports System.Web.Services.Protocols
''' <summary>
''' Lets the user pick a product, location and existing batch number, shows that batch's per-state
''' rates in dgRate, and saves the edited rates for the ticked states under the batch number in
''' txtBatchNo. Load runs a fixed sequence: rights, the parameter for hiding the TRF column, the
''' combos, the grid columns, then a reset through CmdCancel_Click. cmdView_Click validates the
''' selection and calls ListData, which fills one grid row per state. Pressing Enter in txtBatchNo
''' loads the manufacturer's batches into dgvBatch, and cmdOk_Click copies the chosen one into the
''' batch and date fields. CmdSave_Click builds a "Batch" table from the ticked rows and passes it
''' to InsertBatchPrice, then reloads the grid for the saved batch.
''' </summary>
Public Class FrmBatchPrice

    ''' <summary>
    ''' Permission flags; SetRightsAndlabels1 at Load is the only code here that can set them, and
    ''' mblnCanEdit and mblnCanSave later decide whether CmdEdit and CmdSave get enabled.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 during Load, so it must already hold its value before the form
    ''' loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Product list from FillCombo; the same table feeds both product combos, sorted once by name
    ''' and once by code.
    ''' </summary>
    Dim dstProduct As DataSet = New DataSet()
    ''' <summary>
    ''' Read from the parameters file at Load; a value equal to "TRUE" in any letter case hides the
    ''' TRF column in SetGridSettings.
    ''' </summary>
    Dim gstrHidePurPriceForLocations As String

    Private Sub FrmBatchPrice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Hands this form to Main.EnableMenus once it has closed.
        Main.EnableMenus(Me)
    End Sub

    Private Sub FrmBatchPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl key combinations arrive as ASCII control codes: 19 is Ctrl+S, 5 Ctrl+E, 6 Ctrl+F
        ' and 18 Ctrl+R; codes 1 and 4 are matched but run nothing.
        If Asc(e.KeyChar) = 1 Then
        ElseIf Asc(e.KeyChar) = 19 Then
            ' Save goes through only while its button is enabled and visible, and Cancel only
            ' while it is visible, while Edit and View run unconditionally and do their own checks.
            If CmdSave.Enabled And CmdSave.Visible = True Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            cmdView_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then
                CmdCancel_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exceptions rethrown as ApplicationException by FillCombo, SetGridSettings and
    ''' CmdCancel_Click end up in this handler's catch and are shown as a message box.
    ''' </summary>
    Private Sub FrmBatchPrice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objBs As New BusServices.bsMiscelleanous
            Dim gStrIBISParametersFileName As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Rights are fetched first so the mblnCan flags are set before any button state
            ' depends on them.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Must run before SetGridSettings, because that method reads this value to decide
            ' whether TRF is visible.
            gstrHidePurPriceForLocations = objBs.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrHidePurPriceForLocations", gStrIBISParametersFileName, "")
            Call Mandatory()

            ' Combos are filled before the reset below, which clears their text and selection.
            Call FillCombo()
            Call SetGridSettings()
            ' Reuses the Cancel handler to put the form into its empty starting state.
            Call CmdCancel_Click(sender, e)
            cmbProdCode.Focus()
            dtpMfgDate.Value = gStrLoginDate
            dtpExpDate.Value = gStrLoginDate
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            objBs = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Marks the fields the user has to fill by colour only; the actual checks are made in
    ''' cmdView_Click and CmdSave_Click.
    ''' </summary>
    Private Sub Mandatory()
        txtBatchNo.BackColor = Color.Bisque
        txtOldBatchNo.BackColor = Color.Bisque
        cmbprod_name.BackColor = Color.Bisque
        cmbProdCode.BackColor = Color.Bisque
        cmbmanuf_name.BackColor = Color.Bisque
        cmbLocation.BackColor = Color.Bisque
    End Sub

    Private Sub FillCombo()
        Try
            Dim utilFill As New Utilities.Utilities
            Dim objBus As BusServices.bsBatchMaster = New BusServices.bsBatchMaster()
            Dim dsData As DataSet = New DataSet()
            Dim dsLoc As DataSet = New DataSet()
            Dim ColsArrayLOC As String()
            Dim ColsArrayprod As String()
            Dim ColsArrayprodCode As String()
            Dim ColsArraymanuf As String()
            dstProduct = objBus.FillComboData
            cmbprod_name.Text = ""
            cmbProdCode.Text = ""
            cmbprod_name.Items.Clear()
            cmbProdCode.Items.Clear()
            ' DefaultView.Sort followed by ToTable hands the combo a sorted copy, so the name
            ' combo lists products alphabetically by name and the code combo by code.
            If dstProduct.Tables(0).DefaultView.Count > 0 Then
                dstProduct.Tables(0).DefaultView.Sort = "PROD_NAME"

                ' The column order given here decides which values each entry carries; the code
                ' and name combos each put the other's display value third, and BATCH_ITEM and
                ' PROD_EXP_MONTH fourth and fifth, which dtpMfgDate_Validated reads.
                ColsArrayprod = New String(4) {}
                ColsArrayprod(0) = "PROD_NAME"
                ColsArrayprod(1) = "PROD_ID"
                ColsArrayprod(2) = "PROD_CODE"
                ColsArrayprod(3) = "BATCH_ITEM"
                ColsArrayprod(4) = "PROD_EXP_MONTH"
                utilFill.Fill_IBISCombo(Me.cmbprod_name, dstProduct.Tables(0).DefaultView.ToTable(), ColsArrayprod)
            End If
            ' Re-sorting the same view by code only affects this second copy; the name combo
            ' already holds its own sorted table.
            If dstProduct.Tables(0).DefaultView.Count > 0 Then
                dstProduct.Tables(0).DefaultView.Sort = "PROD_CODE"

                ColsArrayprodCode = New String(4) {}
                ColsArrayprodCode(0) = "PROD_CODE"
                ColsArrayprodCode(1) = "PROD_ID"
                ColsArrayprodCode(2) = "PROD_NAME"
                ColsArrayprodCode(3) = "BATCH_ITEM"
                ColsArrayprodCode(4) = "PROD_EXP_MONTH"
                utilFill.Fill_IBISCombo(Me.cmbProdCode, dstProduct.Tables(0).DefaultView.ToTable(), ColsArrayprodCode)
            End If

            dsData = objBus.ListManufName()
            cmbmanuf_name.Items.Clear()
            dsData.Tables(0).DefaultView.Sort = "ACC_NAME"
            If dsData.Tables(0).DefaultView.Count > 0 Then
                ColsArraymanuf = New String(2) {}
                ColsArraymanuf(0) = "ACC_NAME"
                ColsArraymanuf(1) = "ACC_ID"
                ColsArraymanuf(2) = "ACC_CODE"
                utilFill.Fill_IBISCombo(Me.cmbmanuf_name, dsData.Tables(0).DefaultView.ToTable(), ColsArraymanuf)
            End If

            ' Location rows are read from the second table of the returned DataSet, not the first.
            dsLoc = objBus.ListLocations(gStrLocCode, "%")
            cmbLocation.Items.Clear()
            dsLoc.Tables(1).DefaultView.Sort = "LOC_NAME"
            If dsLoc.Tables(1).DefaultView.Count > 0 Then
                ColsArrayLOC = New String(2) {}
                ColsArrayLOC(0) = "LOC_NAME"
                ColsArrayLOC(1) = "LOC_ID"
                ColsArrayLOC(2) = "LOC_CODE"
                utilFill.Fill_IBISCombo(Me.cmbLocation, dsLoc.Tables(1).DefaultView.ToTable(), ColsArrayLOC)
            End If
            utilFill = Nothing
            objBus = Nothing
        Catch ex As Exception
            ' Wraps the message with the form type and failing method name; Load catches it when
            ' called from there.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds dgRate's columns in a fixed order: chk 0, STATE_ID 1, STATE_NAME 2, LOC_ID 3, PROD_ID
    ''' 4, BATCH_ID 5, MRP 6, UED 7, NRP 8, TRF 9, then one column per rate type from index 10 on;
    ''' ListData depends on that index 10 start.
    ''' </summary>
    Private Sub SetGridSettings()
        Try
            Dim utilFill As New Utilities.Utilities
            Dim objBus As bsBatchMaster = New bsBatchMaster()
            Dim dsRateTypes As DataSet = New DataSet()
            dsRateTypes = objBus.OpenRateTypes(gStrCompCode, gStrLOBCode)
            Dim Chk As New DataGridViewCheckBoxColumn()
            Dim i As Integer
            ' The checkbox column is added before being named, and is later addressed as "CHK" or
            ' "Chk" by name in the grid.
            dgRate.Columns.Add(Chk)
            Chk.Name = "chk"
            Chk.HeaderText = "Select State"
            Chk.Width = 50
            Chk.ReadOnly = False

            dgRate.Columns.Add("STATE_ID", "State Id")
            dgRate.Columns("STATE_ID").Visible = False
            dgRate.Columns.Add("STATE_NAME", "State")
            dgRate.Columns("STATE_NAME").Width = 130
            dgRate.Columns("STATE_NAME").ReadOnly = True

            dgRate.Columns.Add("LOC_ID", "Loc Id")
            dgRate.Columns("LOC_ID").Visible = False

            dgRate.Columns.Add("PROD_ID", "Prod Id")
            dgRate.Columns("PROD_ID").Visible = False

            dgRate.Columns.Add("BATCH_ID", "Batch Id")
            dgRate.Columns("BATCH_ID").Visible = False


            dgRate.Columns.Add("MRP", "MRP")
            dgRate.Columns("MRP").Width = 65
            dgRate.Columns("MRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("UED", "UED")
            dgRate.Columns("UED").Width = 65
            dgRate.Columns("UED").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("NRP", "NRP")
            dgRate.Columns("NRP").Width = 65
            dgRate.Columns("NRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("TRF", "TRF")
            dgRate.Columns("TRF").Width = 65
            dgRate.Columns("TRF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' TRF is still created and filled when hidden, so CmdSave_Click reads and saves it
            ' either way.
            If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                dgRate.Columns("TRF").Visible = False
            Else
                dgRate.Columns("TRF").Visible = True
                dgRate.Columns("TRF").Width = 65
            End If


            ' Starts at 10 because ten fixed columns precede the rate columns; with three rate
            ' types they land at indexes 10, 11 and 12.
            Dim iRowCount As Integer = 10
            For i = 0 To dsRateTypes.Tables(0).Rows.Count - 1
                ' Each rate column is named "RATE" plus its ATTB_ID and headed with ATTB_NAME;
                ' CmdSave_Click finds cells by this name, while ListData fills them by position.
                dgRate.Columns.Add("RATE" & dsRateTypes.Tables(0).Rows(i).Item("ATTB_ID"), dsRateTypes.Tables(0).Rows(i).Item("ATTB_NAME"))
                dgRate.Columns(iRowCount).Width = 65
                dgRate.Columns(iRowCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                iRowCount = iRowCount + 1
            Next
            ' Rows come only from ListData, so the user can neither add nor delete states.
            dgRate.AllowUserToAddRows = False
            dgRate.AllowUserToDeleteRows = False
            dsRateTypes = Nothing
            utilFill = Nothing
            objBus = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks product, location and existing batch number in that order and stops at the first
    ''' missing one with a message; only then are the rates loaded.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try

            If Trim(cmbprod_name.Text) = "" Or cmbprod_name.SelectedItem Is Nothing Then
                MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If Trim(cmbLocation.Text) = "" Or cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If txtOldBatchNo.Text = "" Then
                MsgBox("Enter Batch No.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ListData()
            ' Edit is offered only if the user's rights allow it, yet the grid itself is made
            ' editable straight away.
            CmdEdit.Enabled = mblnCanEdit
            dgRate.ReadOnly = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Clears dgRate and, when the batch exists for the chosen location and product, fills one row
    ''' per state with that batch's rates; if either lookup returns no rows the grid is left empty.
    ''' </summary>
    Sub ListData()
        Dim objBus As New BusServices.bsBatchMaster
        Try
            Dim dsData, dsRateDetails, dsRateTypes As New DataSet
            Dim iRowCount As Integer

            ' Fetched again here so the number of rate columns filled matches what SetGridSettings
            ' created from the same call.
            dsRateTypes = objBus.OpenRateTypes(gStrCompCode, gStrLOBCode)
            dgRate.Rows.Clear()

            If cmbLocation.SelectedItem IsNot Nothing Then
                ' The batch number is trimmed at both ends before lookup, so stray spaces typed in
                ' txtOldBatchNo do not change the result.
                dsData = objBus.OpenBatches(cmbLocation.SelectedItem.col2, cmbprod_name.SelectedItem.col2, LTrim(RTrim(txtOldBatchNo.Text)), gStrCompCode, gStrLOBCode)

                If dsData.Tables(0).DefaultView.Count > 0 Then
                    dsRateDetails = objBus.OpenBatchRate("", cmbprod_name.SelectedItem.col2, LTrim(RTrim(txtOldBatchNo.Text)), cmbLocation.SelectedItem.col2, False)

                    If dsRateDetails.Tables(0).DefaultView.Count > 0 Then
                        ' Batch rows are visited in batch_id order; manufacturer name and the UCP
                        ' checkbox are taken from the first row of that order.
                        dsData.Tables(0).DefaultView.Sort = "batch_id"
                        For i As Integer = 0 To dsData.Tables(0).DefaultView.Count - 1
                            If IsDBNull(dsData.Tables(0).DefaultView.Item(0)("ACC_NAME")) Then
                                cmbmanuf_name.Text = ""
                            Else
                                cmbmanuf_name.Text = dsData.Tables(0).DefaultView.Item(0)("ACC_NAME")
                            End If
                            If IsDBNull(dsData.Tables(0).DefaultView.Item(0)("ISUCP")) Then
                                chkIsUCP.Checked = False
                            Else
                                ' Only the stored value "Y" ticks the UCP box; any other non-null
                                ' value leaves it clear.
                                chkIsUCP.Checked = dsData.Tables(0).DefaultView.Item(0)("ISUCP") = "Y"
                            End If

                            ' The filter is cleared and reset for each batch row so only that
                            ' batch's state rates are in the view.
                            dsRateDetails.Tables(0).DefaultView.RowFilter = ""
                            dsRateDetails.Tables(0).DefaultView.RowFilter = "BATCH_ID = '" & dsData.Tables(0).DefaultView.Item(i)("BATCH_ID") & "'"
                            If dsRateDetails.Tables(0).Rows.Count > 0 Then
                                ' States are shown sorted by name.
                                dsRateDetails.Tables(0).DefaultView.Sort = "STATE_NAME"

                                For j As Integer = 0 To dsRateDetails.Tables(0).DefaultView.Count - 1
                                    dgRate.Rows.Add()
                                    dgRate.Rows(j).Cells("PROD_ID").Value = cmbprod_name.SelectedItem.col2
                                    dgRate.Rows(j).Cells("BATCH_ID").Value = dsData.Tables(0).DefaultView.Item(i)("BATCH_ID")
                                    dgRate.Rows(j).Cells("CHK").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("CHK")
                                    dgRate.Rows(j).Cells("STATE_ID").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("STATE_ID")
                                    dgRate.Rows(j).Cells("STATE_NAME").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("STATE_NAME")
                                    dgRate.Rows(j).Cells("MRP").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("MRP")
                                    dgRate.Rows(j).Cells("UED").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("UED")
                                    dgRate.Rows(j).Cells("NRP").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("NRP")
                                    dgRate.Rows(j).Cells("TRF").Value = dsRateDetails.Tables(0).DefaultView.Item(j)("TRF")
                                    iRowCount = 10
                                    ' Rate cells are filled by position from column 10, reading
                                    ' RATE1, RATE2 and so on from the rate details, so the nth
                                    ' rate type returned by OpenRateTypes must always map to the
                                    ' nth stored rate.
                                    For i1 As Integer = 1 To dsRateTypes.Tables(0).Rows.Count

                                        ' Each rate is shown with two decimals, so a stored 12.5
                                        ' appears as "12.50"; a NULL rate (a blank cell of the
                                        ' batch import) shows blank.
                                        dgRate.Rows(j).Cells(iRowCount).Value = If(IsDBNull(dsRateDetails.Tables(0).DefaultView.Item(j)("RATE" & i1)), "", Format(dsRateDetails.Tables(0).DefaultView.Item(j)("RATE" & i1), ".00"))
                                        iRowCount = iRowCount + 1
                                    Next

                                Next
                            End If
                        Next
                    End If
                End If


            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmbprod_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbprod_name.SelectedIndexChanged
        ' Keeps the code combo in step with the name combo through the selected entry's third
        ' column; the handler below does the reverse.
        If cmbprod_name.SelectedItem IsNot Nothing Then cmbProdCode.Text = cmbprod_name.SelectedItem.col3
    End Sub

    Private Sub cmbProdCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdCode.SelectedIndexChanged
        If cmbProdCode.SelectedItem IsNot Nothing Then cmbprod_name.Text = cmbProdCode.SelectedItem.col3
    End Sub

    Private Sub dtpMfgDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpMfgDate.Validated
        Try
            Dim CutOffDate As Date
            ' Auto-fills expiry only for products whose entry carries "Y" in its fourth column,
            ' and only when the fifth column, the shelf life in months, is not empty. Mono validates
            ' every control when the form closes, so no product picked is passed over.
            If Not cmbprod_name.SelectedItem Is Nothing AndAlso cmbprod_name.SelectedItem.col4 = "Y" Then
                CutOffDate = Mid(gStrLoginDate, 4, Len(Trim(gStrLoginDate)))
                If cmbprod_name.SelectedItem.col5 <> "" Then
                    If Not dtpMfgDate.Text = "" Then
                        If Not Trim(dtpMfgDate.Text) = "__/____" Then
                            If IsDate(dtpMfgDate.Text) Then
                                ' Adds the shelf life minus one month to the manufacturing date,
                                ' so a July date with 24 months gives June two years later; the
                                ' result is cut from its fourth character on before being assigned
                                ' to the expiry picker.
                                dtpExpDate.Value = Mid(DateAdd(DateInterval.Month, Val(cmbprod_name.SelectedItem.col5) - 1, dtpMfgDate.Value), 4)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    Private Function xMonth_LostFocus(ByVal xdate As Object, ByVal dtMaxDate As Date, ByVal dtMinDate As Date) As Boolean
        xMonth_LostFocus = False
        If Format(dtMaxDate, "DD/MM/YYYY") <> "30/12/1899" Then
            If CDate(xdate.value) > dtMaxDate Then
                MsgBox("Entered Date Cannot Be Greater Than [" & dtMaxDate & "]", MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
        End If
        If Format(dtMinDate, "DD/MM/YYYY") <> "30/12/1899" Then
            If CDate(xdate.Text) < dtMinDate Then
                MsgBox("Entered Date Cannot Be Less Than [" & dtMinDate & "]", MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Resets every input, empties dgRate, hides the batch panel and disables Edit and Save; Load
    ''' calls it too to set the starting state.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            cmbProdCode.Text = ""
            cmbProdCode.SelectedItem = Nothing
            cmbprod_name.Text = ""
            cmbprod_name.SelectedItem = Nothing
            cmbLocation.Text = ""
            cmbLocation.SelectedItem = Nothing
            txtOldBatchNo.Text = ""
            dtpExpDate.Value = gStrLoginDate
            dtpMfgDate.Value = gStrLoginDate
            txtBatchNo.Text = ""
            cmbmanuf_name.Text = ""
            cmbmanuf_name.SelectedItem = Nothing
            dgRate.Rows.Clear()

            cmbprod_name.Focus()
            dtpMfgDate.Value = gStrLoginDate
            dtpExpDate.Value = gStrLoginDate

            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            grpBatch.Visible = False

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Makes rates editable while keeping state names locked, and swaps Edit for Save, with Save
    ''' enabled only if the user's rights allow it.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            dgRate.ReadOnly = False
            dgRate.Columns("STATE_NAME").ReadOnly = True
            CmdSave.Enabled = mblnCanSave
            CmdEdit.Enabled = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a new batch number and at least one ticked state, builds one "Batch" row per ticked
    ''' state and sends the whole set to InsertBatchPrice in a single call.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            Dim dsOBG, dsChild, dsRateTypes As New DataSet
            Dim dtChild As New DataTable

            Dim objBus As New BusServices.bsBatchMaster
            Dim utilFill As New Utilities.Utilities
            Dim lStrSaveCheck As String
            Dim dr As DataRow

            Dim ii As Integer
            Dim strExpDate As String
            Dim chkfl As Boolean
            Dim iRowCount As Integer
            If txtBatchNo.Text = "" Then
                MsgBox("Please Enter Batch", MsgBoxStyle.Information, "Message")
                txtBatchNo.Focus()
                Exit Sub
            Else
                ' A row counts as ticked when its CHK cell equals "TRUE", the value
                ' dgRate_DoubleClick writes into every row.
                For Each row As DataGridViewRow In dgRate.Rows
                    If row.Cells("CHK").Value = "TRUE" Then
                        chkfl = True
                        Exit For
                    End If
                Next
                If chkfl = False Then
                    MsgBox("Please Select atleast One State ", MsgBoxStyle.Information, "Message")
                    Exit Sub
                Else
                    Me.Cursor = Cursors.AppStarting

                    ' Rate types are fetched again to find each rate column by its ATTB_ID name.
                    dsRateTypes = objBus.OpenRateTypes(gStrCompCode, gStrLOBCode)
                    With dtChild.Columns
                        .Add("PROD_ID", Type.GetType("System.String"))
                        .Add("PROD_NAME", Type.GetType("System.String"))
                        .Add("LOC_ID", Type.GetType("System.String"))
                        .Add("COM_ID", Type.GetType("System.String"))
                        .Add("LOB_ID", Type.GetType("System.String"))
                        .Add("STATE_ID", Type.GetType("System.String"))
                        .Add("STATE_NAME", Type.GetType("System.String"))
                        .Add("BATCH_ID", Type.GetType("System.String"))
                        .Add("BATCH_HOLD", Type.GetType("System.String"))
                        .Add("TAX_PAID", Type.GetType("System.String"))
                        .Add("MFG_DATE", Type.GetType("System.String"))
                        ' Dates are carried as dd/MM/yyyy strings, and only the two date columns
                        ' are declared nullable.
                        .Item("MFG_DATE").AllowDBNull = True
                        .Add("EXP_DATE", Type.GetType("System.String"))
                        .Item("EXP_DATE").AllowDBNull = True
                        .Add("MFG_NAME", Type.GetType("System.String"))
                        .Add("MFG_TYPE", Type.GetType("System.String"))

                        .Add("MRP", Type.GetType("System.Double"))
                        .Add("UED", Type.GetType("System.Double"))
                        .Add("NRP", Type.GetType("System.Double"))
                        .Add("TRF", Type.GetType("System.Double"))
                        ' Nine fixed rate slots default to 0, so slots beyond the number of rate
                        ' types are saved as 0.
                        .Add("RATE1", Type.GetType("System.Double"))
                        .Item("RATE1").DefaultValue = 0
                        .Add("RATE2", Type.GetType("System.Double"))
                        .Item("RATE2").DefaultValue = 0
                        .Add("RATE3", Type.GetType("System.Double"))
                        .Item("RATE3").DefaultValue = 0
                        .Add("RATE4", Type.GetType("System.Double"))
                        .Item("RATE4").DefaultValue = 0
                        .Add("RATE5", Type.GetType("System.Double"))
                        .Item("RATE5").DefaultValue = 0
                        .Add("RATE6", Type.GetType("System.Double"))
                        .Item("RATE6").DefaultValue = 0
                        .Add("RATE7", Type.GetType("System.Double"))
                        .Item("RATE7").DefaultValue = 0
                        .Add("RATE8", Type.GetType("System.Double"))
                        .Item("RATE8").DefaultValue = 0
                        .Add("RATE9", Type.GetType("System.Double"))
                        .Item("RATE9").DefaultValue = 0
                        .Add("ISUCP", Type.GetType("System.String"))
                    End With
                    dtChild.TableName = "Batch"
                    dsChild.Tables.Add(dtChild)

                    For ii = 0 To dgRate.Rows.Count - 1
                        If dgRate.Rows(ii).Cells("Chk").Value = "TRUE" Then
                            dr = dsChild.Tables(0).NewRow
                            ' PROD_ID comes from the grid row, which ListData filled from the
                            ' product combo, while LOC_ID comes from the location combo at save
                            ' time.
                            dr("PROD_ID") = dgRate.Rows(ii).Cells("PROD_ID").Value
                            dr("PROD_NAME") = cmbprod_name.Text
                            dr("LOC_ID") = cmbLocation.SelectedItem.col2
                            dr("COM_ID") = gStrCompCode
                            dr("LOB_ID") = gStrLOBCode
                            ' Rows are saved under the number typed in txtBatchNo, so the rates
                            ' shown for the existing batch are written to this batch number.
                            dr("BATCH_ID") = txtBatchNo.Text
                            dr("BATCH_HOLD") = "N"
                            dr("TAX_PAID") = "N"
                            dr("MFG_DATE") = Format(dtpMfgDate.Value, "dd/MM/yyyy")
                            ' Builds a day/month/year string whose day comes from
                            ' utilFill.MthLDate for the expiry picker's month and year, e.g. month
                            ' 6 and year 2013 give "<day>/6/2013", then reformats it as
                            ' dd/MM/yyyy.
                            strExpDate = utilFill.MthLDate(Month(dtpExpDate.Value), Year(dtpExpDate.Value)) & "/" & Month(dtpExpDate.Value) & "/" & Year(dtpExpDate.Value)
                            dr("EXP_DATE") = Format(CDate(strExpDate), "dd/MM/yyyy")
                            If Not cmbmanuf_name.SelectedItem Is Nothing Then
                                ' Stores the selected manufacturer's second column, or an empty
                                ' string if none is chosen.
                                dr("MFG_NAME") = cmbmanuf_name.SelectedItem.col2
                            Else
                                dr("MFG_NAME") = ""
                            End If

                            dr("MFG_TYPE") = ""

                            dr("STATE_ID") = dgRate.Rows(ii).Cells("STATE_ID").Value
                            dr("STATE_NAME") = dgRate.Rows(ii).Cells("STATE_NAME").Value
                            ' Val reads the leading number of each cell, so an empty cell, or one
                            ' left NULL by the batch import, saves as 0 and "12.5.3" saves as 12.5.
                            dr("MRP") = Val(dgRate.Rows(ii).Cells("MRP").Value & "")
                            dr("UED") = Val(dgRate.Rows(ii).Cells("UED").Value & "")
                            dr("NRP") = Val(dgRate.Rows(ii).Cells("NRP").Value & "")
                            dr("TRF") = Val(dgRate.Rows(ii).Cells("TRF").Value & "")

                            iRowCount = 9
                            For i As Integer = 0 To dsRateTypes.Tables(0).Rows.Count - 1
                                ' Reads the grid cell by its ATTB_ID name and writes it to the
                                ' positional slot, e.g. the second rate type with ATTB_ID 7 goes
                                ' from cell RATE7 to RATE2; a tenth rate type would need a RATE10
                                ' column that the table lacks, and the resulting error is shown
                                ' without saving.
                                dr("RATE" & i + 1) = Val(dgRate.Rows(ii).Cells("RATE" & dsRateTypes.Tables(0).Rows(i).Item("ATTB_ID")).value)
                                iRowCount = iRowCount + 1
                            Next
                            ' The UCP flag applies to every row of this save, not per state.
                            If chkIsUCP.Checked Then
                                dr("ISUCP") = "Y"
                            Else
                                dr("ISUCP") = "N"
                            End If


                            dsChild.Tables(0).Rows.Add(dr)
                        End If
                    Next
                    ' The call returns a message string; success is recognised only when it
                    ' contains "Sucessfully", anything else is shown as the error.
                    lStrSaveCheck = objBus.InsertBatchPrice(gStrCompCode, gStrLOBCode, gStrLocCode, gstrUserId, gStrLOBYear, gStrLoginDate, dsChild, gstrSystemIPAddress)
                    If lStrSaveCheck.Contains("Sucessfully") = False Then
                        MsgBox(lStrSaveCheck, MsgBoxStyle.Critical, "Message")
                        dsChild = Nothing
                    Else
                        ' On success the new number becomes the existing batch so ListData reloads
                        ' the grid with what was just saved, and the new-number field is emptied.
                        txtOldBatchNo.Text = txtBatchNo.Text
                        ListData()
                        txtBatchNo.Text = ""
                    End If
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtOldBatchNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOldBatchNo.TextChanged
        Call TextToUpperCase(txtOldBatchNo)
    End Sub

    ''' <summary>
    ''' Enter opens the batch panel and fetches the manufacturer's batches for the product; the
    ''' check here is on the product text, and any error from the lookup is shown by
    ''' getBatchesfromMFG itself.
    ''' </summary>
    Private Sub txtBatchNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBatchNo.KeyDown
        Try
            If e.KeyValue = Keys.Enter Then
                If cmbprod_name.Text <> "" Then
                    Me.dgvBatch.DataSource = Nothing
                    Me.grpBatch.Visible = True
                    getBatchesfromMFG()
                Else
                    MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                    cmbprod_name.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Expects a "Batch" table with Chk, SND_PROD_ID, BatchNo, MfgDate, ExpiryDate, LandedRate and
    ''' sysdate columns; only Chk stays editable, and a missing column raises an error that is shown
    ''' in a message box.
    ''' </summary>
    Private Sub getBatchesfromMFG()
        Try
            Dim objBatchSer As New BusServices.WsBatch.WsBatch
            Dim ds As New DataSet

            ds = objBatchSer.GetBatchfromMFG(cmbprod_name.SelectedItem.col2)
            If ds.Tables("Batch").Rows.Count > 0 Then
                Me.dgvBatch.DataSource = ds.Tables("Batch")
                Me.dgvBatch.Columns("Chk").Width = 70
                Me.dgvBatch.Columns("Chk").HeaderText = "Select Batch"
                Me.dgvBatch.Columns("SND_PROD_ID").Visible = False
                Me.dgvBatch.Columns("BatchNo").Width = 75
                Me.dgvBatch.Columns("BatchNo").ReadOnly = True
                Me.dgvBatch.Columns("MfgDate").Width = 70
                Me.dgvBatch.Columns("MfgDate").ReadOnly = True
                Me.dgvBatch.Columns("ExpiryDate").Width = 70
                Me.dgvBatch.Columns("ExpiryDate").ReadOnly = True
                Me.dgvBatch.Columns("LandedRate").Width = 70
                Me.dgvBatch.Columns("LandedRate").ReadOnly = True
                Me.dgvBatch.Columns("sysdate").Visible = False
            Else
                ' With no batches the grid is unbound and empty, so cmdOk_Click then has no rows
                ' and does nothing.
                Me.dgvBatch.DataSource = Nothing
            End If

            Me.dgvBatch.AllowUserToAddRows = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
    Private Sub txtBatchNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchNo.TextChanged
        Call TextToUpperCase(txtBatchNo)
    End Sub

    ''' <summary>
    ''' Lets through only digits, the decimal point and backspace (code 8), so minus signs and
    ''' letters cannot be typed into rate cells; several points can still be typed, and Val at save
    ''' time stops at the second one.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        If ("0123456789.".IndexOf(e.KeyChar) = -1) And (Not Asc(e.KeyChar) = 8) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking anywhere on the grid ticks every state row, so a following save covers all
    ''' states.
    ''' </summary>
    Private Sub dgRate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgRate.DoubleClick
        Try
            Dim i As Integer
            For i = 0 To Me.dgRate.RowCount - 1
                dgRate.Rows(i).Cells("CHK").Value = "TRUE"
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub dgRate_EditingControlShowing(sender As System.Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgRate.EditingControlShowing

        Try
            ' Every column except STATE_NAME gets the numeric key filter by casting its editor to
            ' a TextBox; a failed cast is reported both in txtInformation and in a message box.
            If dgRate.CurrentCell.ColumnIndex <> dgRate.Columns("STATE_NAME").Index Then
                Dim tb As TextBox = CType(e.Control, TextBox)
                RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
                AddHandler tb.KeyPress, AddressOf TextBox_KeyPress
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Counts ticked batches and refuses more than one; the first ticked row then fills txtBatchNo
    ''' and both date pickers and closes the panel, and with none ticked the user is asked to pick
    ''' one.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim ChkBatchfl As Boolean
        Dim ChkBatchFound As Integer
        Try

            If dgvBatch.RowCount > 0 Then
                For Each row As DataGridViewRow In dgvBatch.Rows
                    If row.Cells("chk").Value = "True" Then
                        ChkBatchFound = ChkBatchFound + 1
                    End If
                Next

                If ChkBatchFound > 1 Then
                    MsgBox("Please select only One batch.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                Else
                    For i As Integer = 0 To dgvBatch.RowCount - 1
                        If dgvBatch.Rows(i).Cells("Chk").Value = True Then
                            txtBatchNo.Text = dgvBatch.Rows(i).Cells("BatchNo").Value
                            dtpMfgDate.Value = dgvBatch.Rows(i).Cells("MfgDate").Value
                            dtpExpDate.Value = dgvBatch.Rows(i).Cells("ExpiryDate").Value
                            grpBatch.Visible = False
                            ChkBatchfl = True
                            Exit Sub
                        End If
                    Next

                    If ChkBatchfl = False Then
                        MsgBox("Please select atleast one Batch")
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the batch panel and unbinds its grid without touching the batch number or dates
    ''' already on the form.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        Try
            Me.dgvBatch.DataSource = Nothing
            Me.grpBatch.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class

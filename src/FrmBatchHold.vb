Imports BusServices

''' <summary>
''' Lets the user hold or release batches of one product in one of three modes chosen by
''' batchhold_type before the form loads: "Q" edits hold and release quantities, "G" toggles a Y/N
''' flag per batch, and "L" does the same for the location picked in cmbLocation. Load fills the
''' product and location lists and lays out both grids; View reloads flxHold with batches that are
''' not held and flxRelease with those that are. Typing happens in TxtHold and TxtRelease, which
''' SetControl floats over the quantity cell of the current row. Ok copies the marked grid rows into
''' two DataSets, checks quantities in "Q" mode, sends both DataSets and the remark to the service
''' for the mode, then calls View again to show the new state.
''' </summary>
Public Class FrmBatchHold

    ''' <summary>
    ''' Column indexes of flxHold. Column 0 is a narrow leading column left blank. Only columns 0 to
    ''' 4 exist, because SetFlxSettings sets Cols to 5.
    ''' </summary>
    Private Enum EnumFlxHold
        FirstColumn = 0
        Batch = 1
        AvlQty = 2
        HoldQty = 3
        GlobalHold = 4
        LastColumn = 5
    End Enum

    ''' <summary>
    ''' Column indexes of flxRelease. Rel_AvlQty holds the quantity now on hold for the batch, which
    ''' is the most that can be released.
    ''' </summary>
    Private Enum EnumFlxRelease
        FirstColumn = 0
        Batch = 1
        Rel_AvlQty = 2
        RelQty = 3
        GlobalHold = 4
        LastColumn = 5
    End Enum

    ''' <summary>
    ''' Mode switch read by Load, View, the grid events and Ok. It must be set before the form is
    ''' shown; any value other than "Q", "G" or "L" leaves the product list filled but the grids
    ''' empty.
    ''' </summary>
    Public batchhold_type As String

    Dim blnEnter_Cell As Boolean

    ''' <summary>
    ''' These flags are passed to SetRightsAndlabels1 at load. Of them, only mblnCanSave is read in
    ''' this form: it gates the Ok button and whether cell editors appear.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 as the first argument, so it must be set before the form
    ''' loads.
    ''' </summary>
    Public strMnuItem As String

    '*** Code to set properties for the flx
    Private Sub SetFlxSettings()

        Try
            With flxHold
                ' Rows = 1 leaves only the header row, so any batches loaded earlier are
                ' discarded.
                .Cols = 5
                .Rows = 1
                ' Widths are in twips. A width of 0 hides a column, and that is how each mode
                ' shows only its own columns.
                .ColWidth(EnumFlxHold.FirstColumn) = 250
                .ColWidth(EnumFlxHold.Batch) = 1600
                ' In "Q" mode the quantity columns are shown and the Y/N column is hidden; "G" and
                ' "L" do the reverse.
                If batchhold_type = "Q" Then
                    .ColWidth(EnumFlxHold.AvlQty) = 1000
                    .ColWidth(EnumFlxHold.HoldQty) = 1000
                    .ColWidth(EnumFlxHold.GlobalHold) = 0
                Else
                    .ColWidth(EnumFlxHold.AvlQty) = 0
                    .ColWidth(EnumFlxHold.HoldQty) = 0
                    .ColWidth(EnumFlxHold.GlobalHold) = 750
                End If
                .ColAlignment(EnumFlxHold.AvlQty) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .ColAlignment(EnumFlxHold.Batch) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(EnumFlxHold.HoldQty) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .ColAlignment(EnumFlxHold.GlobalHold) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            End With

            With flxRelease
                .Cols = 5
                .Rows = 1
                .ColWidth(EnumFlxRelease.FirstColumn) = 250
                .ColWidth(EnumFlxRelease.Batch) = 1600
                If batchhold_type = "Q" Then
                    .ColWidth(EnumFlxRelease.RelQty) = 1000
                    .ColWidth(EnumFlxRelease.Rel_AvlQty) = 1000
                    .ColWidth(EnumFlxRelease.GlobalHold) = 0
                Else
                    .ColWidth(EnumFlxRelease.RelQty) = 0
                    .ColWidth(EnumFlxRelease.Rel_AvlQty) = 0
                    .ColWidth(EnumFlxRelease.GlobalHold) = 750
                End If
                .ColAlignment(EnumFlxRelease.Rel_AvlQty) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .ColAlignment(EnumFlxRelease.Batch) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(EnumFlxRelease.RelQty) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .ColAlignment(EnumFlxRelease.GlobalHold) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            End With

        Catch ex As Exception
            ' Rewraps the error with the form type and failing method name, so Load's MsgBox shows
            ' where it came from.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    '*** Code for setting Headers for the flx
    Sub SetFlxHeaders()

        ' Row 0 is the fixed header row, so SetFlxSettings must run first to make sure that row
        ' exists.
        With flxHold
            .TextMatrix(0, EnumFlxHold.Batch) = "Batch"
            .TextMatrix(0, EnumFlxHold.AvlQty) = "Avl Qty"
            .TextMatrix(0, EnumFlxHold.HoldQty) = "Hold Qty"
            .TextMatrix(0, EnumFlxHold.GlobalHold) = "Hold"
        End With

        With flxRelease
            .TextMatrix(0, EnumFlxRelease.Batch) = "Batch"
            .TextMatrix(0, EnumFlxRelease.RelQty) = "Release Qty"
            ' The release grid's column 2 shows the quantity currently held, titled "Hold Qty",
            ' which is the ceiling for the release quantity.
            .TextMatrix(0, EnumFlxRelease.Rel_AvlQty) = "Hold Qty"
            .TextMatrix(0, EnumFlxRelease.GlobalHold) = "Release"
        End With

    End Sub

    Private Sub FrmBatchHold_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmBatchHold_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strTxt As Boolean = False
        Dim strFieldStr() As String
        Dim ds As New DataSet
        Dim objBs_OrderEntry As New bsOrderEntry
        Dim objUtilities As New Utilities.Utilities
        Dim objbsMiscelleanous As New bsMiscelleanous
        Dim objBsBatchHold As New bsBatchHold
        Dim objwsBatchHold As New WsBatchHold.WsBatchHold
        Dim DsLocation As New DataSet
        Try
            ' Rights are read before anything else, so that mblnCanSave is set when the Ok button
            ' and editors are gated further down.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            If batchhold_type = "Q" Then
                ' "Q" mode lists products from the order-entry masters for the current LOB and
                ' location; the other modes use bsBatchHold's product list.
                ds = objBs_OrderEntry.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode, "", gStrLocCode)
                ' The product DataSet is written with its schema to ProductBatchHold.xml in the
                ' parameter folder, replacing the file on every load.
                ds.WriteXml(gstrFilePath_IbisParameter & "ProductBatchHold.xml", XmlWriteMode.WriteSchema)

                ' The field order sets the combo columns. Later code passes the selected item's
                ' col3 as the product and checks col1 for blank.
                strFieldStr = New String() {"PROD_Name", "PROD_CODE", "PROD_ID", "Lob_ID"}
                objUtilities.Fill_IBISCombo(cmbprod_code, ds, strFieldStr)
            Else
                ds = objBsBatchHold.GetProducts()
                ds.WriteXml(gstrFilePath_IbisParameter & "ProductBatchHold.xml", XmlWriteMode.WriteSchema)

                ' The blank fourth field leaves that combo column without data in "G" and "L"
                ' modes.
                strFieldStr = New String() {"PROD_Name", "PROD_CODE", "PROD_ID", ""}
                objUtilities.Fill_IBISCombo(cmbprod_code, ds, strFieldStr)

                If batchhold_type = "L" Then
                    ' Locations are loaded only in "L" mode. If the "Location" table is empty, the
                    ' combo keeps no data source and SelectedValue stays Nothing.
                    DsLocation = objwsBatchHold.GetLocation
                    If DsLocation.Tables("Location").Rows.Count > 0 Then
                        cmbLocation.DataSource = DsLocation.Tables("Location")
                        cmbLocation.ValueMember = "LOC_ID"
                        cmbLocation.DisplayMember = "LOC_NAME"
                        ' Index -1 clears the selection, so the user must pick a location
                        ' explicitly rather than getting the first one by default.
                        cmbLocation.SelectedIndex = -1
                    End If
                End If
            End If
            If batchhold_type = "L" Then
                lblLocation.Visible = True
                cmbLocation.Visible = True
            Else
                lblLocation.Visible = False
                cmbLocation.Visible = False
            End If
            ' Grids are laid out only after the mode is known, because column widths depend on it.
            Call SetFlxSettings()
            Call SetFlxHeaders()
            ' Ok stays disabled until View has loaded at least one batch.
            CmdOk.Enabled = False
            ' strTxt is False, so both editors start hidden whatever the rights; they appear only
            ' when a grid cell is entered.
            TxtHold.Visible = strTxt And mblnCanSave
            TxtRelease.Visible = strTxt And mblnCanSave
            objUtilities = Nothing
            ds = Nothing
            objBs_OrderEntry = Nothing
            objbsMiscelleanous = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim blnGetbatch As Boolean = True
        Dim i As Integer
        Dim jj As Integer
        Dim dsBatch As DataSet
        Dim objbsBatchHold As bsBatchHold
        Dim objwsBatchHold As WsBatchHold.WsBatchHold
        Dim dsProductMasters As DataSet
        Dim strLocation As String
        Dim dsQtyRate As DataSet
        Try
            dsBatch = New DataSet
            dsProductMasters = New DataSet
            objbsBatchHold = New bsBatchHold
            objwsBatchHold = New WsBatchHold.WsBatchHold
            dsBatch = New DataSet
            ' Both grids are cut back to their header row before reloading, so the lists are not
            ' appended to the previous product's rows.
            flxHold.Rows = 1
            flxRelease.Rows = 1
            If batchhold_type = "Q" Then
                Dim objBsBatch As New bsBatch
                dsQtyRate = New DataSet
                ' Only "Q" mode checks for a product here; the statements after the colons run on
                ' one line and leave the handler early.
                If IsNothing(cmbprod_code.SelectedItem) Then MsgBox("Select Product.", MsgBoxStyle.Information, "Message") : cmbprod_code.Focus() : Exit Sub
                ' Passing True as the eighth argument returns the batches whose available quantity
                ' fills the hold grid.
                dsQtyRate = objBsBatch.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, cmbprod_code.SelectedItem.col3, "%", "", gStrLocState, True, False)
                If dsQtyRate.Tables(0).Rows.Count > 0 Then

                    For ll As Integer = 0 To dsQtyRate.Tables(0).Rows.Count - 1

                        flxHold.Rows = flxHold.Rows + 1
                        flxHold.Row = flxHold.Rows - 1
                        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.Batch) = dsQtyRate.Tables(0).Rows(ll).Item("batch_id")
                        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.AvlQty) = dsQtyRate.Tables(0).Rows(ll).Item("avl_qty")

                    Next

                    ' Ok is enabled only when batches came back and the user has save rights.
                    CmdOk.Enabled = blnGetbatch And mblnCanSave
                    TxtRemarks.Text = ""
                End If

                ' The second call, with False, gives the same batches with Hold_Qty. Only rows
                ' with a held quantity above 0 go to the release grid; for example, Hold_Qty 0 or
                ' DBNull adds no row.
                dsQtyRate = objBsBatch.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, cmbprod_code.SelectedItem.col3, "%", "", gStrLocState, False, False)
                For ii As Integer = 0 To dsQtyRate.Tables(0).Rows.Count - 1
                    If Not IsDBNull(dsQtyRate.Tables(0).Rows(ii).Item("Hold_Qty")) Then
                        If Val(dsQtyRate.Tables(0).Rows(ii).Item("Hold_Qty")) > 0 Then
                            flxRelease.Rows = flxRelease.Rows + 1
                            flxRelease.Row = flxRelease.Rows - 1
                            flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.Rel_AvlQty) = dsQtyRate.Tables(0).Rows(ii).Item("Hold_Qty") & ""
                            flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.Batch) = dsQtyRate.Tables(0).Rows(ii).Item("batch_id")
                        End If
                        CmdOk.Enabled = blnGetbatch And mblnCanSave
                        ' The remark comes from the first row of the BatchDetails table, whenever
                        ' that table has rows, and overwrites the blank set above.
                        If dsQtyRate.Tables("BatchDetails").Rows.Count > 0 Then
                            TxtRemarks.Text = dsQtyRate.Tables("BatchDetails").Rows(0).Item("Remarks") & ""
                        End If
                    End If
                Next
            ElseIf batchhold_type = "G" Then
                Dim dsGlobal As New DataSet
                ' "G" mode gets every batch of the product with its Batch_Hold flag, and splits
                ' them into two grids with a view filter.
                dsGlobal = objbsBatchHold.GetBatches(gStrCompCode, cmbprod_code.SelectedItem.col3)
                If dsGlobal.Tables(0).Rows.Count > 0 Then
                    dsGlobal.Tables(0).DefaultView.RowFilter = ""
                    ' Batches with Batch_Hold 'N' are free and go to flxHold, where they can be
                    ' marked to hold.
                    dsGlobal.Tables(0).DefaultView.RowFilter = "Batch_Hold='N'"
                    If dsGlobal.Tables(0).DefaultView.Count > 0 Then
                        For ii As Integer = 0 To dsGlobal.Tables(0).DefaultView.Count - 1
                            flxHold.Rows = flxHold.Rows + 1
                            flxHold.Row = flxHold.Rows - 1
                            flxHold.TextMatrix(flxHold.Row, EnumFlxHold.Batch) = dsGlobal.Tables(0).DefaultView.Item(ii)("batch_id")
                        Next
                        CmdOk.Enabled = blnGetbatch And mblnCanSave
                        TxtRemarks.Text = ""
                    End If
                    dsGlobal.Tables(0).DefaultView.RowFilter = ""
                    ' The filter is reused on the same view to show batches with Batch_Hold 'Y',
                    ' which go to flxRelease.
                    dsGlobal.Tables(0).DefaultView.RowFilter = "Batch_Hold='Y'"
                    If dsGlobal.Tables(0).DefaultView.Count > 0 Then
                        For ii As Integer = 0 To dsGlobal.Tables(0).DefaultView.Count - 1
                            flxRelease.Rows = flxRelease.Rows + 1
                            flxRelease.Row = flxRelease.Rows - 1
                            flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.Batch) = dsGlobal.Tables(0).DefaultView.Item(ii)("batch_id")
                        Next
                        CmdOk.Enabled = blnGetbatch And mblnCanSave
                        ' The remark is loaded only when there are held batches to show.
                        If dsGlobal.Tables("BatchDetails").Rows.Count > 0 Then
                            TxtRemarks.Text = dsGlobal.Tables("BatchDetails").DefaultView.Item(0).Item("Remarks") & ""
                        End If
                    End If
                End If
            ElseIf batchhold_type = "L" Then
                Dim dsLocwise As New DataSet
                Dim strLocationId As String
                ' SelectedValue is the LOC_ID bound at load. It is Nothing when no location is
                ' picked.
                strLocationId = cmbLocation.SelectedValue
                dsLocwise = objwsBatchHold.GetBatchesLocwise(gStrCompCode, cmbprod_code.SelectedItem.col3, strLocationId)
                ' "L" mode reads the "Batch" table by name and splits it on Batch_Hold the same
                ' way as "G".
                If dsLocwise.Tables("Batch").Rows.Count > 0 Then
                    dsLocwise.Tables("Batch").DefaultView.RowFilter = ""
                    dsLocwise.Tables("Batch").DefaultView.RowFilter = "Batch_Hold='N'"
                    If dsLocwise.Tables("Batch").DefaultView.Count > 0 Then
                        For ii As Integer = 0 To dsLocwise.Tables("Batch").DefaultView.Count - 1
                            flxHold.Rows = flxHold.Rows + 1
                            flxHold.Row = flxHold.Rows - 1
                            flxHold.TextMatrix(flxHold.Row, EnumFlxHold.Batch) = dsLocwise.Tables("Batch").DefaultView.Item(ii)("batch_id")
                        Next
                        CmdOk.Enabled = blnGetbatch And mblnCanSave
                        TxtRemarks.Text = ""
                    End If
                    dsLocwise.Tables("Batch").DefaultView.RowFilter = ""
                    dsLocwise.Tables("Batch").DefaultView.RowFilter = "Batch_Hold='Y'"
                    If dsLocwise.Tables("Batch").DefaultView.Count > 0 Then
                        For ii As Integer = 0 To dsLocwise.Tables("Batch").DefaultView.Count - 1
                            flxRelease.Rows = flxRelease.Rows + 1
                            flxRelease.Row = flxRelease.Rows - 1
                            flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.Batch) = dsLocwise.Tables("Batch").DefaultView.Item(ii)("batch_id")
                        Next
                        CmdOk.Enabled = blnGetbatch And mblnCanSave
                        If dsLocwise.Tables("BatchDetails").Rows.Count > 0 Then
                            TxtRemarks.Text = dsLocwise.Tables("BatchDetails").Rows(0).Item("Remarks") & ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    '*** Code for setting Control
    Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        ' Places the editor control over cell (iRow, iCol) and copies the cell text into it. flx
        ' is late-bound, so any grid exposing Row, Col, CellTop and similar members will work.
        Try
            blnEnter_Cell = False
            ' Setting Row and Col makes that cell current, which is what CellTop, CellLeft,
            ' CellWidth, CellHeight and Text refer to.
            flx.Row = iRow
            flx.Col = iCol
            ' Grid cell metrics are in twips; dividing by 15 turns them into pixels at 15 twips
            ' per pixel. For example, CellTop 480 adds 32 pixels to the grid's top.
            Control.Top = flx.top + (flx.CellTop / 15)
            Control.Left = flx.left + (flx.CellLeft / 15)
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
            ' A TextBox takes the cell text as is. A ComboBox selects the first item that starts
            ' with it, or -1 when none does. A DateTimePicker is left unchanged when the cell is
            ' empty.
            If TypeOf Control Is TextBox Then
                Control.text = flx.Text
            ElseIf TypeOf Control Is ComboBox Then
                Control.SelectedIndex = Control.FindString(flx.Text)
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.text <> "" Then
                    Control.value = flx.Text
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    Private Sub TxtHold_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHold.KeyDown
        Try
            If e.KeyValue = 110 Then
                TxtHold.Text = TxtHold.Text
            End If
            ' Enter or Down commits the typed text to the current row and moves the editor one row
            ' down.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
                ' Rows = Row + 1 means the current row is the last, so there is nowhere to move
                ' and the text is not committed here.
                If (flxHold.Rows = flxHold.Row + 1) Then
                    Exit Sub
                Else
                    TxtHold.BringToFront()
                    TxtHold.Visible = True
                    ' The raw text is stored without the available-quantity check made in
                    ' TextChanged, so an excess can reach the grid; Validate_Qty catches it on Ok.
                    flxHold.TextMatrix(flxHold.Row, EnumFlxHold.HoldQty) = TxtHold.Text
                    flxHold.Row = flxHold.Row + 1
                    Call SetControl(TxtHold, flxHold.Row, EnumFlxHold.HoldQty, flxHold)
                End If
            ElseIf e.KeyCode = Keys.Up Then
                ' Row 1 is the first data row, so Up does nothing there.
                If flxHold.Row = 1 Then
                    Exit Sub
                Else
                    ' On Up, the text is committed only if the cell already had a value.
                    If Trim(flxHold.TextMatrix(flxHold.Row, EnumFlxHold.HoldQty)) <> "" Then
                        TxtHold.BringToFront()
                        TxtHold.Visible = True
                        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.HoldQty) = TxtHold.Text
                    End If
                    flxHold.Row = flxHold.Row - 1
                    Call SetControl(TxtHold, flxHold.Row, EnumFlxHold.HoldQty, flxHold)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub TxtHold_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHold.TextChanged
        ' Writes the typed value into the cell as the user types. With Avl Qty 50, typing "6"
        ' then "0" stores 6, and then stores 60, which Validate_Qty rejects on Ok.
        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.HoldQty) = Val(TxtHold.Text)
    End Sub

    Private Sub flxHold_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxHold.DblClick
        Try
            ' In "Q" mode batches are held by quantity, so double-click toggling is turned off.
            If batchhold_type = "Q" Then Exit Sub
            If flxHold.Row > 0 Then
                ' Any value other than "Y", including blank, becomes "Y"; so a fresh row goes
                ' blank → Y → N → Y. Only rows flagged "Y" are saved.
                If flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "Y" Then
                    flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "N"
                Else
                    flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "Y"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flxHold_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxHold.EnterCell
        Try
            If flxHold.Rows >= 1 Then
                If mblnCanSave Then
                    ' The editor always goes to the HoldQty column of the clicked row, whatever
                    ' column was clicked. In "G" and "L" modes that column has width 0, so the
                    ' editor gets width 0 too.
                    Call SetControl(TxtHold, flxHold.Row, EnumFlxHold.HoldQty, flxHold)
                    TxtHold.Visible = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flxRelease_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxRelease.DblClick
        Try
            ' Same toggle as flxHold: a "Y" here marks a held batch to be released.
            If batchhold_type = "Q" Then Exit Sub
            If flxRelease.Row > 0 Then
                If flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.GlobalHold) = "Y" Then
                    flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.GlobalHold) = "N"
                Else
                    flxRelease.TextMatrix(flxRelease.Row, EnumFlxRelease.GlobalHold) = "Y"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flxRelease_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxRelease.EnterCell
        Try
            If flxHold.Rows >= 1 Then
                If mblnCanSave Then
                    ' The release editor is placed on the RelQty column of the clicked row.
                    Call SetControl(TxtRelease, flxRelease.Row, EnumFlxRelease.RelQty, flxRelease)
                    TxtRelease.Visible = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function Validate_Qty() As Boolean

        Dim ii As Integer

        Try
            ' Returns False and selects the first bad row after showing a message; True only when
            ' every row passes. Val treats blank cells as 0, so empty rows always pass.
            Validate_Qty = False
            For ii = 1 To flxHold.Rows - 1
                ' For example, Hold Qty 60 against Avl Qty 50 fails, while 50 against 50 passes.
                If Val(flxHold.TextMatrix(ii, EnumFlxHold.HoldQty)) > Val(flxHold.TextMatrix(ii, EnumFlxHold.AvlQty)) Then
                    MsgBox("Hold Qty cannot be greater than Available Qty", MsgBoxStyle.Information, "Message")
                    flxHold.Row = ii
                    Exit Function
                End If
            Next

            For ii = 1 To flxRelease.Rows - 1
                ' A release is checked against Rel_AvlQty, the quantity now held for that batch.
                If Val(flxRelease.TextMatrix(ii, EnumFlxRelease.RelQty)) > Val(flxRelease.TextMatrix(ii, EnumFlxRelease.Rel_AvlQty)) Then
                    MsgBox("Release Qty cannot be greater than Available Qty", MsgBoxStyle.Information, "Message")
                    flxRelease.Row = ii
                    Exit Function
                End If
            Next
            Validate_Qty = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    Public Function CreateHoldDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim dtgTable As DataTable
            ' Adds the "HoldBatch" table to the caller's DataSet, changing it in place.
            ' GetHoldDataSet writes to Tables(0), so this must run first on an empty DataSet.
            dtgTable = gridDS.Tables.Add("HoldBatch")

            dtgTable.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtgTable.Columns("PROD_ID").DefaultValue = ""

            dtgTable.Columns.Add("BATCH", Type.GetType("System.String"))
            dtgTable.Columns("BATCH").DefaultValue = ""

            dtgTable.Columns.Add("AVL_QTY", Type.GetType("System.String"))
            dtgTable.Columns("AVL_QTY").DefaultValue = ""

            ' Columns left unset get these defaults; for example, a "G" row saves HoldQty 0 and
            ' AVL_QTY "". PROD_ID is never set by this form, so it stays "".
            dtgTable.Columns.Add("HoldQty", Type.GetType("System.Double"))
            dtgTable.Columns("HoldQty").DefaultValue = 0

            dtgTable.Columns.Add("GLOBAL_HOLD", Type.GetType("System.String"))
            dtgTable.Columns("GLOBAL_HOLD").DefaultValue = ""

            dtgTable.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtgTable.Columns("LOC_ID").DefaultValue = ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Public Function CreateReleaseDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim dtgTable As DataTable
            ' Same layout as HoldBatch, but with RelQty in place of HoldQty. It must be the first
            ' table of the DataSet that GetReleaseDataSet fills.
            dtgTable = gridDS.Tables.Add("ReleaseBatch")

            dtgTable.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtgTable.Columns("PROD_ID").DefaultValue = ""

            dtgTable.Columns.Add("BATCH", Type.GetType("System.String"))
            dtgTable.Columns("BATCH").DefaultValue = ""

            dtgTable.Columns.Add("AVL_QTY", Type.GetType("System.String"))
            dtgTable.Columns("AVL_QTY").DefaultValue = ""

            dtgTable.Columns.Add("RelQty", Type.GetType("System.Double"))
            dtgTable.Columns("RelQty").DefaultValue = 0

            dtgTable.Columns.Add("GLOBAL_HOLD", Type.GetType("System.String"))
            dtgTable.Columns("GLOBAL_HOLD").DefaultValue = ""

            dtgTable.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtgTable.Columns("LOC_ID").DefaultValue = ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Function GetHoldDataSet(ByVal DSGrd As DataSet) As DataSet
        Try
            ' The loop starts at row 0, the header; its "Hold Qty" text has Val 0, so the header
            ' is never added.
            If batchhold_type = "Q" Then
                For ii As Integer = 0 To flxHold.Rows - 1
                    If Val(flxHold.TextMatrix(ii, EnumFlxHold.HoldQty)) > 0 Then 'Add if Hold_Qty is greater than 0.

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()

                        dr("Batch") = flxHold.TextMatrix(ii, EnumFlxHold.Batch)
                        dr("AVL_QTY") = flxHold.TextMatrix(ii, EnumFlxHold.AvlQty)
                        dr("HoldQty") = flxHold.TextMatrix(ii, EnumFlxHold.HoldQty)
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            ElseIf batchhold_type = "G" Then
                For ii As Integer = 0 To flxHold.Rows - 1
                    ' In "G" and "L" modes only rows flagged "Y" are sent. The header text "Hold"
                    ' never equals "Y", so it is skipped.
                    If flxHold.TextMatrix(ii, EnumFlxHold.GlobalHold) = "Y" Then '*** If global flag is "Y"

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()
                        dr("Batch") = flxHold.TextMatrix(ii, EnumFlxHold.Batch)
                        dr("Global_Hold") = flxHold.TextMatrix(ii, EnumFlxHold.GlobalHold)
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            ElseIf batchhold_type = "L" Then
                For ii As Integer = 0 To flxHold.Rows - 1
                    If flxHold.TextMatrix(ii, EnumFlxHold.GlobalHold) = "Y" Then '*** If global flag is "Y"

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()
                        dr("Batch") = flxHold.TextMatrix(ii, EnumFlxHold.Batch)
                        dr("Global_Hold") = flxHold.TextMatrix(ii, EnumFlxHold.GlobalHold)
                        ' Every "L" row gets the location chosen now, not the one used when View
                        ' loaded the grid.
                        dr("LOC_ID") = cmbLocation.SelectedValue
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            End If
            Return DSGrd
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Function GetReleaseDataSet(ByVal DSGrd As DataSet) As DataSet
        Try
            If batchhold_type = "Q" Then
                For ii As Integer = 0 To flxRelease.Rows - 1
                    ' Rows with a blank or zero release quantity are left out, as is the header
                    ' "Release Qty", which has Val 0.
                    If Val(flxRelease.TextMatrix(ii, EnumFlxRelease.RelQty)) > 0 Then 'Add if release_Qty is greater than 0.

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()

                        dr("Batch") = flxRelease.TextMatrix(ii, EnumFlxRelease.Batch)
                        dr("AVL_QTY") = flxRelease.TextMatrix(ii, EnumFlxRelease.Rel_AvlQty)
                        ' Val turns a typed value such as "12.5" into a number for the Double
                        ' column.
                        dr("RelQty") = Val(flxRelease.TextMatrix(ii, EnumFlxRelease.RelQty))
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            ElseIf batchhold_type = "G" Then
                For ii As Integer = 0 To flxRelease.Rows - 1
                    If flxRelease.TextMatrix(ii, EnumFlxRelease.GlobalHold) = "Y" Then '*** If global flag is "Y"

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()
                        dr("Batch") = flxRelease.TextMatrix(ii, EnumFlxRelease.Batch)
                        dr("Global_Hold") = flxRelease.TextMatrix(ii, EnumFlxRelease.GlobalHold)
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            ElseIf batchhold_type = "L" Then
                For ii As Integer = 0 To flxRelease.Rows - 1
                    If flxRelease.TextMatrix(ii, EnumFlxRelease.GlobalHold) = "Y" Then '*** If global flag is "Y"

                        Dim dr As DataRow
                        dr = DSGrd.Tables(0).NewRow()
                        dr("Batch") = flxRelease.TextMatrix(ii, EnumFlxRelease.Batch)
                        dr("Global_Hold") = flxRelease.TextMatrix(ii, EnumFlxRelease.GlobalHold)
                        dr("LOC_ID") = cmbLocation.SelectedValue
                        DSGrd.Tables(0).Rows.Add(dr)

                    End If
                Next
            End If


            Return DSGrd

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Try
            Dim i As Integer
            Dim dsHold As DataSet
            Dim dsRelease As DataSet
            Dim strBHoldRate As String
            Dim strMsg As String
            Dim objbsBatchHold As bsBatchHold
            Dim objbsMiscellaneous As bsMiscelleanous
            Dim objbsMiscellaneous1 As New bsMiscelleanous
            Dim objUtilities1 As New Utilities.Utilities
            Dim objWsBatchHold As WsBatchHold.WsBatchHold
            Dim strLastUpdDate As String

            ' A product whose first column is blank is rejected before any saving starts.
            If Not (cmbprod_code.SelectedItem Is Nothing) Then
                If (cmbprod_code.SelectedItem.col1 = "") Then
                    MsgBox("Product Cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            objbsBatchHold = New bsBatchHold
            objWsBatchHold = New WsBatchHold.WsBatchHold
            objbsMiscellaneous = New bsMiscelleanous
            dsHold = New DataSet
            dsRelease = New DataSet
            ' The batch-hold rate is read from IbisParameters.xml in the parameter folder, and is
            ' used only by the "Q" save.
            strBHoldRate = objbsMiscellaneous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gStrBatchHoldRate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' Each table is created first and then filled from its grid; both DataSets are built
            ' in every mode, even when one has no rows.
            CreateHoldDataSet(dsHold)

            dsHold = GetHoldDataSet(dsHold)

            CreateReleaseDataSet(dsRelease)
            dsRelease = GetReleaseDataSet(dsRelease)
            If batchhold_type = "Q" Then
                ' Quantities are checked only in "Q" mode, and only after both DataSets are built,
                ' so a failure leaves nothing saved.
                If Not Validate_Qty() Then Exit Sub
                ' The service's returned string is shown to the user as is.
                strLastUpdDate = objbsBatchHold.Update_Hold_Release(cmbprod_code.SelectedItem.col3, gStrCompCode, gStrLocCode, gStrLOBCode, gStrLocState, gStrLOBYear, gStrLoginDate, gstrUserId, strBHoldRate, dsHold, dsRelease, gstrCurrency, gstrExchangeRate, TxtRemarks.Text, gstrSystemIPAddress, gstrSystemName)
                MsgBox(strLastUpdDate, MsgBoxStyle.Information, "Message")
            ElseIf batchhold_type = "G" Then
                strLastUpdDate = objbsBatchHold.Update_Hold_Release_Global(cmbprod_code.SelectedItem.col3, gStrCompCode, dsHold, dsRelease, gstrCurrency, gstrExchangeRate, TxtRemarks.Text, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                MsgBox(strLastUpdDate, MsgBoxStyle.Information, "Message")
            ElseIf batchhold_type = "L" Then
                strLastUpdDate = objWsBatchHold.Update_Hold_Release_Locwise(cmbprod_code.SelectedItem.col3, gStrCompCode, dsHold, dsRelease, gstrCurrency, gstrExchangeRate, TxtRemarks.Text, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                MsgBox(strLastUpdDate, MsgBoxStyle.Information, "Message")
            End If
            ' Reloading through View shows the saved state and resets Ok.
            Call CmdView_Click(sender, e)
            ' This runs after the reload, so a non-empty editor also clears the remark that View
            ' just filled in.
            If TxtHold.Text <> "" Then
                TxtHold.Text = ""
                TxtRemarks.Text = ""
            End If
            TxtHold.Visible = False
            If TxtRelease.Text <> "" Then
                TxtRelease.Text = ""
                TxtRemarks.Text = ""
            End If
            TxtRelease.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub TxtRelease_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRelease.TextChanged
        ' Row 0 is the header and has no quantity to update.
        If flxRelease.Row = 0 Then
            Exit Sub
        End If
        ' Columns 2 and 3 are Rel_AvlQty and RelQty. As with TxtHold, a value above the held
        ' quantity is stored too, and Validate_Qty rejects it on Ok.
        flxRelease.TextMatrix(flxRelease.Row, 3) = Val(TxtRelease.Text)
    End Sub

    Private Sub TxtHold_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHold.Validated
        ' On leaving the editor, the last value is written again when it does not exceed the
        ' available quantity. This covers a value that was never stored while the cell changed.
        If Val(TxtHold.Text) <= Val(flxHold.TextMatrix(flxHold.Row, EnumFlxHold.AvlQty)) Then
            flxHold.TextMatrix(flxHold.Row, EnumFlxHold.HoldQty) = Val(TxtHold.Text)
        End If
    End Sub

    Private Sub flxHold_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxHold.KeyPressEvent
        If batchhold_type = "Q" Then
            Exit Sub
        Else
            ' The space bar toggles the flag like a double-click, so marking can be done from the
            ' keyboard.
            If e.keyAscii = Asc(" ") Then
                If flxHold.Row > 0 Then
                    If flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "Y" Then
                        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "N"
                    Else
                        flxHold.TextMatrix(flxHold.Row, EnumFlxHold.GlobalHold) = "Y"
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmbprod_code_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbprod_code.SelectedIndexChanged
        ' Changing the product cuts both grids back to the header row, so the previous product's
        ' batches cannot be saved against the new one before View is pressed.
        flxHold.Rows = 2
        flxHold.Rows = 1
        flxRelease.Rows = 2
        flxRelease.Rows = 1
    End Sub

    Private Sub cmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectedIndexChanged
        ' Changing the location cuts both grids back to the header row, so batches listed for
        ' one location cannot be saved against another before View is pressed.
        flxHold.Rows = 2
        flxHold.Rows = 1
        flxRelease.Rows = 2
        flxRelease.Rows = 1
    End Sub
End Class

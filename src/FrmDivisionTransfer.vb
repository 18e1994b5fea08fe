''' <summary>
''' Screen state lives in FlxDetails: row 0 is the header and every data row holds one product,
''' batch and quantity, while the floating editors (product, code, batch, quantity) are moved over
''' whichever row is current and write straight back into that row's cells, so Update reads only the
''' grid.
''' </summary>
Public Class FrmDivisionTransfer

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rights flags are handed to SetRightsAndlabels1 on load, but only mblnCanAdd is read in this
    ''' class, to gate the Update button after View.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Read once in the Load handler and passed to SetRightsAndlabels1, so it has to hold its value
    ''' before the form loads.
    ''' </summary>
    Public strMnuItem As String

#Region " Grid Enum "
    ''' <summary>
    ''' Column indexes of FlxDetails; LAST_COLUMN is both the sizing bound (Cols = LAST_COLUMN + 1 =
    ''' 11) and a hidden spare column, so a new column must be added before it.
    ''' </summary>
    Private Enum FgrDetails
        LOB_ID
        PROD_ID
        PROD_CODE
        PROD_NAME
        ORD_QTY
        FREE_QTY
        BATCH_ID
        AVL_QTY
        TRANSFER_QTY
        BATCH_ITEM
        LAST_COLUMN
    End Enum
#End Region

    ''' <summary>
    ''' Must run before any VerticallyAlignControlOnGrid call, because that routine reads Cols and
    ''' ColWidth and quits for columns that do not exist yet.
    ''' </summary>
    Private Sub FlxSettingLoad()
        With FlxDetails

            .Cols = FgrDetails.LAST_COLUMN + 1
            ' Zero-width columns (LOB_ID, PROD_ID, BATCH_ITEM, LAST_COLUMN) are hidden but still
            ' carry the ids that Update sends to the service.
            .ColWidth(FgrDetails.LOB_ID) = 0
            .ColWidth(FgrDetails.PROD_ID) = 0
            .ColWidth(FgrDetails.PROD_CODE) = 2000
            .ColWidth(FgrDetails.PROD_NAME) = 4500
            .ColWidth(FgrDetails.ORD_QTY) = 1000
            .ColWidth(FgrDetails.FREE_QTY) = 1000
            .ColWidth(FgrDetails.BATCH_ID) = 1800
            .ColWidth(FgrDetails.AVL_QTY) = 1000
            .ColWidth(FgrDetails.BATCH_ITEM) = 0
            .ColWidth(FgrDetails.TRANSFER_QTY) = 1000
            .ColWidth(FgrDetails.LAST_COLUMN) = 0

            .TextMatrix(0, FgrDetails.AVL_QTY) = "Avl Qty"
            .TextMatrix(0, FgrDetails.BATCH_ID) = "Batch No."
            .TextMatrix(0, FgrDetails.FREE_QTY) = "Free Qty"
            .TextMatrix(0, FgrDetails.ORD_QTY) = "Ord. Qty"
            .TextMatrix(0, FgrDetails.PROD_CODE) = "Product Code"
            .TextMatrix(0, FgrDetails.PROD_NAME) = "Product Name"
            .TextMatrix(0, FgrDetails.TRANSFER_QTY) = "Transfer Qty"

            .ColAlignment(FgrDetails.AVL_QTY) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FgrDetails.BATCH_ID) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(FgrDetails.FREE_QTY) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FgrDetails.ORD_QTY) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FgrDetails.PROD_CODE) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(FgrDetails.PROD_NAME) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(FgrDetails.TRANSFER_QTY) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter

        End With
    End Sub

    ''' <summary>
    ''' Runs however the form is closed, whether by Exit, the close box or the parent.
    ''' </summary>
    Private Sub FrmDivisionTransfer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmDivisionTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            FlxSettingLoad()

            Dim WithWebDivTransfer As New BusServices.WsDivisionTransfer.WsDivisionTransfer
            Dim WithUtility As New Utilities.Utilities
            Dim wDs As DataSet
            Dim mstrFldName() As String


            ' The team list is filled with LOB_NAME shown as col1 and LOB_ID as col2; col2 is the
            ' source team id later passed to GetProducts, GetBatches, GetProductStock and Insert.
            wDs = WithWebDivTransfer.GetLOB(gStrCompCode, gStrLOBCode)
            ' When the service returns no rows the combo keeps whatever items it had, and the user
            ' cannot pick a team.
            If wDs.Tables(0).Rows.Count > 0 Then
                icmbSourceTeam.Items.Clear()
                mstrFldName = New String(1) {"LOB_NAME", "LOB_ID"}
                WithUtility.Fill_IBISCombo(icmbSourceTeam, wDs, mstrFldName)
            End If

            WithWebDivTransfer = Nothing
            wDs = Nothing
            WithUtility = Nothing

            ' Each editor gets its column index in Tag and its width and left edge here once; only
            ' its top and height change later, when the current row moves.
            VerticallyAlignControlOnGrid(FlxDetails, FgrDetails.BATCH_ID, icmbBatch)
            VerticallyAlignControlOnGrid(FlxDetails, FgrDetails.PROD_NAME, icmbProduct)
            VerticallyAlignControlOnGrid(FlxDetails, FgrDetails.TRANSFER_QTY, txtTransferQty)
            VerticallyAlignControlOnGrid(FlxDetails, FgrDetails.PROD_CODE, icmbProductCode)

        Catch ex As Exception
            ' Uses Err.Description rather than ex.Message; both report the same caught error.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmbView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbView.Click
        ' Never set to False, so the Update button ends up enabled exactly when mblnCanAdd is True
        ' and a team was selected.
        Dim Cansave As Boolean = True
        Try
            Dim WithUtility As New Utilities.Utilities
            Dim mDs As New DataSet
            Dim WithWebDivTransfer As New BusServices.WsDivisionTransfer.WsDivisionTransfer
            Dim mstrFldName() As String
            Me.Cursor = Cursors.AppStarting
            ' Without a team there is no col2 id to send, so the lookup is skipped and only a
            ' message is shown.
            If Not icmbSourceTeam.SelectedItem Is Nothing Then
                mDs = WithWebDivTransfer.GetProducts(gStrCompCode, gStrLocCode, icmbSourceTeam.SelectedItem.col2, gStrLOBCode)

                ' With an empty result both product lists keep their previous items; the button is
                ' still enabled below.
                If mDs.Tables(0).Rows.Count > 0 Then
                    icmbProduct.Items.Clear()
                    icmbProductCode.Items.Clear()
                    ' Field order sets the item columns: for icmbProduct col1 is PROD_NAME, col2
                    ' PROD_ID, col3 PROD_CODE and col4 BATCH_ITEM, which the selection handler
                    ' relies on.
                    mstrFldName = New String(3) {"PROD_NAME", "PROD_ID", "PROD_CODE", "BATCH_ITEM"}
                    WithUtility.Fill_IBISCombo(icmbProduct, mDs, mstrFldName)

                    ' The code list swaps col1 and col3, so here col3 is PROD_NAME;
                    ' icmbProductCode_SelectedIndexChanged depends on this to set the product
                    ' combo's text.
                    mstrFldName = New String(3) {"PROD_CODE", "PROD_ID", "PROD_NAME", "BATCH_ITEM"}
                    mDs.Tables(0).DefaultView.Sort = "PROD_CODE"
                    ' ToTable copies the rows in the view's sort order, so only the code list is
                    ' sorted by PROD_CODE while the name list keeps the service order.
                    WithUtility.Fill_IBISCombo(icmbProductCode, mDs.Tables(0).DefaultView.ToTable, mstrFldName)
                End If
                cmdUpdate.Enabled = Cansave And mblnCanAdd
            Else
                MsgBox("Select Source Team", MsgBoxStyle.Information, "Message")
            End If

            WithWebDivTransfer = Nothing
            mDs = Nothing
            WithUtility = Nothing
            ' Editors are hidden until the user enters a grid cell, which shows them over the
            ' current row.
            showControls(False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' FlexGrid sizes are in twips and form controls in pixels; dividing by 15 assumes 15 twips per
    ''' pixel. Example: PROD_NAME is 4500 twips wide, so the combo is (4500 - 15) / 15 = 299 pixels.
    ''' The grid sits in Panel2 beside the editors, so flx.Left is in the same coordinates as the
    ''' control's Left.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            ' A column past the grid's last column leaves the control untouched, Tag included.
            If flx.Cols - 1 < EnumValue Then Exit Sub
            ' Tag is the column the control shows and edits; HorizontallyAlignControlOnGrid reads
            ' it to pick the cell text for the current row.
            cntl.Tag = EnumValue
            cntl.Width = (flx.ColWidth(EnumValue) - 15) / 15
            cntl.Left = 4 + flx.Left + (flx.ColPos(EnumValue) - 15) / 15

        Catch ex As Exception
            ' Rethrown with the form name and failing method so the caller's message box shows
            ' where it happened.
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Moves a control onto the current row (CellTop and CellHeight in twips, divided by 15 to
    ''' pixels) and loads it with that row's cell, so revisiting a row shows what was entered
    ''' before.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Dim exErr As Exception
        Try

            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15

            If TypeOf (Control) Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf (Control) Is ComboBox Then
                ' An empty cell also clears the selection, so a combo never shows the previous
                ' row's item on a blank row.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                    Control.text = ""
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf (Control) Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    Try
                        Control.Checked = False
                    Catch exErr
                    End Try
                End If
            End If

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Entering any cell repositions and refills all four editors for the new row, then shows them
    ''' and puts focus on the product name combo.
    ''' </summary>
    Private Sub FlxDetails_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxDetails.EnterCell
        Try
            HorizontallyAlignControlOnGrid(icmbProduct, FlxDetails)
            HorizontallyAlignControlOnGrid(icmbBatch, FlxDetails)
            HorizontallyAlignControlOnGrid(txtTransferQty, FlxDetails)
            HorizontallyAlignControlOnGrid(icmbProductCode, FlxDetails)

            showControls(True)

            If icmbProduct.Visible = True Then icmbProduct.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub showControls(ByVal sState As Boolean)
        icmbProduct.Visible = sState
        icmbBatch.Visible = sState
        txtTransferQty.Visible = sState
        icmbProductCode.Visible = sState
    End Sub

    ''' <summary>
    ''' Setting Rows to 1 drops every data row, and setting it to 2 adds one blank data row under
    ''' the header, so rows picked for another team are discarded; Update stays off until View loads
    ''' the new team's products.
    ''' </summary>
    Private Sub icmbSourceTeam_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbSourceTeam.SelectedIndexChanged
        FlxDetails.Rows = 1
        FlxDetails.Rows = 2
        cmdUpdate.Enabled = False
    End Sub

    ''' <summary>
    ''' Delete clears the product combo, so the user can empty a row's product without picking
    ''' another item.
    ''' </summary>
    Private Sub icmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbProduct.KeyDown
        If e.KeyCode = Keys.Delete Then
            icmbProduct.Text = ""
            icmbProduct.SelectedIndex = -1
        End If
    End Sub

    Private Sub icmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbProduct.SelectedIndexChanged
        Try
            ' The batch list belongs to the previous product, so it and the row's quantities are
            ' cleared before anything else.
            icmbBatch.Items.Clear()
            icmbBatch.SelectedIndex = -1
            FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.AVL_QTY) = ""
            FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.ORD_QTY) = ""
            FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.FREE_QTY) = ""

            If Not icmbProduct.SelectedItem Is Nothing Then
                ' Hidden PROD_ID and BATCH_ITEM are filled here from col2 and col4; FillBatches
                ' reads PROD_ID back from the grid, so these lines must come first.
                If FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_ID) <> CStr(icmbProduct.SelectedItem.col2) Then FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ID) = ""
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_ID) = icmbProduct.SelectedItem.col2
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_CODE) = icmbProduct.SelectedItem.col3
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_NAME) = icmbProduct.SelectedItem.col1
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ITEM) = icmbProduct.SelectedItem.col4
                ' Keeps the code combo showing the same product; its own selection handler sets
                ' the name combo back by PROD_NAME, which selects the same item again.
                icmbProductCode.Text = icmbProduct.SelectedItem.col3
                FillBatches()
            Else
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_ID) = ""
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_CODE) = ""
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_NAME) = ""
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ITEM) = ""
                ' Clearing the product also blanks the batch, but TRANSFER_QTY is left, and Update
                ' skips the row only because PROD_ID and BATCH_ID are now empty.
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ID) = ""
                icmbProductCode.Text = ""
                icmbProductCode.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Needs a selected source team and the current row's PROD_ID; a missing team makes
    ''' SelectedItem.col2 fail, with the error reaching the caller's handler. Batches come from the
    ''' source team, but ordered and free quantities use gStrLOBCode, the current division.
    ''' </summary>
    Private Sub FillBatches()
        Dim WithUtility As New Utilities.Utilities
        Dim wDs As New DataSet
        Dim wDs1 As New DataSet
        Dim mstrFldName() As String
        Dim WithWebDivTransfer As New BusServices.WsDivisionTransfer.WsDivisionTransfer
        wDs = WithWebDivTransfer.GetBatches(gStrCompCode, gStrLocCode, icmbSourceTeam.SelectedItem.col2, FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_ID))
        wDs1 = WithWebDivTransfer.GetOrderDetails(gStrCompCode, gStrLocCode, gStrLOBCode, FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.PROD_ID))
        If wDs.Tables(0).Rows.Count > 0 Then
            icmbBatch.Items.Clear()
            ' Batch items carry BATCH_ID as col1 and AVL_QTY as col2, the order
            ' icmbBatch_SelectedIndexChanged reads them in.
            mstrFldName = New String(1) {"BATCH_ID", "AVL_QTY"}
            WithUtility.Fill_IBISCombo(icmbBatch, wDs, mstrFldName)
        End If
        If wDs1.Tables(0).Rows.Count > 0 Then
            ' Only the first row of order details is used; with no rows, ORD_QTY and FREE_QTY stay
            ' as the caller left them.
            FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.ORD_QTY) = wDs1.Tables(0).Rows(0).Item("ORDQTY")
            FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.FREE_QTY) = wDs1.Tables(0).Rows(0).Item("FREEQTY")
        End If
        WithUtility = Nothing
        wDs = Nothing
        wDs1 = Nothing
        WithWebDivTransfer = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the batches when focus leaves the product combo and puts back the row's stored
    ''' BATCH_ID, so a batch chosen earlier on this row shows again in the batch combo.
    ''' </summary>
    Private Sub icmbProduct_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbProduct.Validated
        Try
            If Not icmbProduct.SelectedItem Is Nothing Then
                FillBatches()
                icmbBatch.Text = FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ID)
            Else
                icmbBatch.Items.Clear()
                icmbBatch.Text = ""
                icmbBatch.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub icmbBatch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbBatch.GotFocus

    End Sub

    Private Sub icmbBatch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbBatch.SelectedIndexChanged
        Try
            If Not icmbBatch.SelectedItem Is Nothing Then
                ' AVL_QTY written here is the upper value later passed to the quantity key check
                ' for this row.
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ID) = icmbBatch.SelectedItem.col1
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.AVL_QTY) = icmbBatch.SelectedItem.col2
            Else
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.AVL_QTY) = ""
                FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.BATCH_ID) = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next row, adding one when on the last. Example: Rows = 2 and Row = 1
    ''' gives Rows = 3 and Row = 2; the editors are then moved and refilled for the new row.
    ''' </summary>
    Private Sub txtTransferQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTransferQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If FlxDetails.Rows - 1 = FlxDetails.Row Then
                FlxDetails.Rows = FlxDetails.Rows + 1
                FlxDetails.Row = FlxDetails.Rows - 1
            Else
                FlxDetails.Row = FlxDetails.Row + 1
            End If
            HorizontallyAlignControlOnGrid(icmbProduct, FlxDetails)
            HorizontallyAlignControlOnGrid(icmbBatch, FlxDetails)
            HorizontallyAlignControlOnGrid(txtTransferQty, FlxDetails)

            showControls(True)
            If icmbProduct.Visible = True Then icmbProduct.Focus()
        End If
    End Sub

    Private Sub txtTransferQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTransferQty.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
        ' Passes the text typed so far and this row's available quantity; Val turns an empty cell
        ' or box into 0.
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", Val(txtTransferQty.Text), Val(FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.AVL_QTY)), 0, False)
    End Sub

    ''' <summary>
    ''' Every edit goes straight into the current row's TRANSFER_QTY cell, so the value survives
    ''' moving to another row and is what Update reads.
    ''' </summary>
    Private Sub txtTransferQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTransferQty.TextChanged
        FlxDetails.TextMatrix(FlxDetails.Row, FgrDetails.TRANSFER_QTY) = txtTransferQty.Text
    End Sub

    ''' <summary>
    ''' Mirrors the code combo into the name combo using col3, which is PROD_NAME in the code list,
    ''' so the name combo's handler does the actual row update.
    ''' </summary>
    Private Sub icmbProductCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbProductCode.SelectedIndexChanged
        Try
            If Not icmbProductCode.SelectedItem Is Nothing Then
                icmbProduct.Text = icmbProductCode.SelectedItem.col3
            Else
                icmbProduct.Text = ""
                icmbProduct.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            Dim mblnRowSelected As Boolean
            ' The source team id is needed for the stock check and the insert, so nothing is built
            ' without it.
            If icmbSourceTeam.SelectedItem Is Nothing Then
                MsgBox("Select Source Team", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            For Cnt As Integer = 1 To FlxDetails.Rows - 1
                ' A row counts only with a product, a batch and a nonzero quantity. Example:
                ' product and batch set but quantity blank gives Val = 0, so the row is skipped.
                ' This pass only proves one such row exists.
                If FlxDetails.TextMatrix(Cnt, FgrDetails.PROD_ID) <> "" And FlxDetails.TextMatrix(Cnt, FgrDetails.BATCH_ID) <> "" And Val(FlxDetails.TextMatrix(Cnt, FgrDetails.TRANSFER_QTY)) <> 0 Then
                    mblnRowSelected = True
                    Exit For
                End If
            Next
            If mblnRowSelected = False Then
                MsgBox("Please Select atleast one Product", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Dim rowDetailsRec As DataRow
            Dim colDetailsRec As DataColumnCollection
            Dim wstrmsg As String
            Dim WithWebDivTransfer As BusServices.WsDivisionTransfer.WsDivisionTransfer
            Me.Cursor = Cursors.AppStarting
            Dim DsHead As New DataSet
            Dim DtHead As New DataTable

            ' Every column is typed as string; TRANSFER_QTY gets Val of the cell, so "12" is
            ' stored as the text of the number 12.
            colDetailsRec = DtHead.Columns
            colDetailsRec.Add("PROD_ID", Type.GetType("System.String"))
            colDetailsRec.Add("BATCH_ID", Type.GetType("System.String"))
            colDetailsRec.Add("BATCH_ITEM", Type.GetType("System.String"))
            colDetailsRec.Add("TRANSFER_QTY", Type.GetType("System.String"))
            colDetailsRec.Add("PROD_NAME", Type.GetType("System.String"))
            colDetailsRec = Nothing

            DtHead.TableName = "Details"
            DsHead.Tables.Add(DtHead)
            For Cnt As Integer = 1 To FlxDetails.Rows - 1
                ' Same filter as the check above, so the table holds exactly the rows that passed
                ' it.
                If FlxDetails.TextMatrix(Cnt, FgrDetails.PROD_ID) <> "" And FlxDetails.TextMatrix(Cnt, FgrDetails.BATCH_ID) <> "" And Val(FlxDetails.TextMatrix(Cnt, FgrDetails.TRANSFER_QTY)) <> 0 Then
                    rowDetailsRec = DsHead.Tables("Details").NewRow
                    rowDetailsRec.Item("PROD_ID") = FlxDetails.TextMatrix(Cnt, FgrDetails.PROD_ID)
                    rowDetailsRec.Item("BATCH_ID") = FlxDetails.TextMatrix(Cnt, FgrDetails.BATCH_ID)
                    rowDetailsRec.Item("BATCH_ITEM") = FlxDetails.TextMatrix(Cnt, FgrDetails.BATCH_ITEM)
                    rowDetailsRec.Item("TRANSFER_QTY") = Val(FlxDetails.TextMatrix(Cnt, FgrDetails.TRANSFER_QTY))
                    rowDetailsRec.Item("PROD_NAME") = FlxDetails.TextMatrix(Cnt, FgrDetails.PROD_NAME)
                    DsHead.Tables("Details").Rows.Add(rowDetailsRec)
                End If
            Next
            Dim DSPROD As DataSet
            WithWebDivTransfer = New BusServices.WsDivisionTransfer.WsDivisionTransfer
            ' The reply must contain tables named ProductInBatch, ProductInRGA, ProductInSAM and
            ' ProductInGRN; a missing one raises an error that the outer handler shows.
            DSPROD = WithWebDivTransfer.GetProductStock(gStrCompCode, gStrLocCode, icmbSourceTeam.SelectedItem.col2, DsHead)

            ' Checks run in this fixed order and the first non-empty table stops the transfer, so
            ' the message lists only that table's products and batches.
            If DSPROD.Tables("ProductInBatch").Rows.Count > 0 Then
                wstrmsg = "Can not do Division Transfer,Product available in Batch"
                Me.Cursor = Cursors.Default
                For mintCnt As Integer = 0 To DSPROD.Tables("ProductInBatch").Rows.Count - 1
                    Dim dataRow As DataRow
                    dataRow = DSPROD.Tables("ProductInBatch").Rows(mintCnt)
                    wstrmsg = wstrmsg & vbCrLf & " Product : " & dataRow("PROD_NAME") & " For Batch : " & dataRow("BATCH_ID")
                    dataRow = Nothing
                Next
                MsgBox(wstrmsg, MsgBoxStyle.Critical, "Message")
                Exit Sub
            ElseIf DSPROD.Tables("ProductInRGA").Rows.Count > 0 Then
                wstrmsg = "Can not do Division Transfer,Product available in RGA Request"
                Me.Cursor = Cursors.Default
                For mintCnt As Integer = 0 To DSPROD.Tables("ProductInRGA").Rows.Count - 1
                    Dim dataRow As DataRow
                    dataRow = DSPROD.Tables("ProductInRGA").Rows(mintCnt)
                    wstrmsg = wstrmsg & vbCrLf & " Product : " & dataRow("PROD_NAME") & " For Batch : " & dataRow("BATCH_ID")
                    dataRow = Nothing
                Next
                MsgBox(wstrmsg, MsgBoxStyle.Critical, "Message")
                Exit Sub
            ElseIf DSPROD.Tables("ProductInSAM").Rows.Count > 0 Then
                wstrmsg = "Can not do Division Transfer,Product available in Stock Adjustment Request"
                Me.Cursor = Cursors.Default
                For mintCnt As Integer = 0 To DSPROD.Tables("ProductInSAM").Rows.Count - 1
                    Dim dataRow As DataRow
                    dataRow = DSPROD.Tables("ProductInSAM").Rows(mintCnt)
                    wstrmsg = wstrmsg & vbCrLf & " Product : " & dataRow("PROD_NAME") & " For Batch : " & dataRow("BATCH_ID")
                    dataRow = Nothing
                Next
                MsgBox(wstrmsg, MsgBoxStyle.Critical, "Message")
                Exit Sub
            ElseIf DSPROD.Tables("ProductInGRN").Rows.Count > 0 Then
                wstrmsg = "Can not do Division Transfer,Product available in IN Transit"
                Me.Cursor = Cursors.Default
                For mintCnt As Integer = 0 To DSPROD.Tables("ProductInGRN").Rows.Count - 1
                    Dim dataRow As DataRow
                    dataRow = DSPROD.Tables("ProductInGRN").Rows(mintCnt)
                    wstrmsg = wstrmsg & vbCrLf & " Product : " & dataRow("PROD_NAME") & " For Batch : " & dataRow("BATCH_ID")
                    dataRow = Nothing
                Next
                MsgBox(wstrmsg, MsgBoxStyle.Critical, "Message")
                Exit Sub
            End If
            Dim mstrDivTransferno As String
            ' The current division (gStrLOBCode) receives and the selected team (col2) gives; the
            ' returned string is shown to the user as is.
            mstrDivTransferno = WithWebDivTransfer.Insert(gStrCompCode, gStrLocCode, gStrLOBCode, icmbSourceTeam.SelectedItem.col2, gStrLOBYear, gstrUserId, gStrLoginDate, DsHead, gstrCurrency, gstrExchangeRate)
            Me.Cursor = Cursors.Default
            MsgBox(mstrDivTransferno, MsgBoxStyle.Information, "Message")
            WithWebDivTransfer = Nothing
            showControls(False)
            ' After a successful insert the grid and selections are reset so the same rows cannot
            ' be submitted twice by mistake.
            ClearControls()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves one blank data row, as the team change does, and clears the team and product
    ''' selections so the next transfer starts with a new team and View.
    ''' </summary>
    Private Sub ClearControls()
        Try
            FlxDetails.Rows = 1
            FlxDetails.Rows = 2
            icmbSourceTeam.Text = ""
            icmbSourceTeam.SelectedIndex = -1
            icmbProduct.Text = ""
            icmbProduct.SelectedIndex = -1
            icmbProductCode.Text = ""
            icmbProductCode.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class

Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Sets header text, alignment, width, sorting and read-only state for each dgrdDetails column,
    ''' looking each one up by its data name. A missing column makes the lookup throw, and the Catch
    ''' rewraps that error. Several columns are renamed along the way (OLD_INV_NO to INV_NO, QTY to
    ''' RET_QTY, FQTY to RET_FQTY, STAX_RATE to STAX, and others). The columns left without ReadOnly
    ''' are return qty, return free, the two carton columns and reason, so only those stay editable.
    ''' </summary>
    Private Sub SetdgrdDetailsFind()
        Try
            With dgrdDetails
                .RowHeadersWidth = 20
                .Columns("PROD_CODE").HeaderText = "Product Code"
                .Columns("PROD_CODE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("PROD_CODE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("PROD_CODE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("PROD_CODE").Width = 90
                .Columns("PROD_CODE").ReadOnly = True
                .Columns("PROD_CODE").Name = "PROD_CODE"

                .Columns("PROD_NAME").HeaderText = "Product Name"
                .Columns("PROD_NAME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("PROD_NAME").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("PROD_NAME").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("PROD_NAME").ReadOnly = True
                .Columns("PROD_NAME").Width = 150

                .Columns("LOB_NAME").HeaderText = "Team"
                .Columns("LOB_NAME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("LOB_NAME").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("LOB_NAME").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("LOB_NAME").ReadOnly = True
                .Columns("LOB_NAME").Width = 90

                ' The rename comes first and the next line hides the column through its new name.
                ' Swapping the two lines would make the lookup of "NearExpMonths" fail.
                .Columns("PROD_NEAR_EXP_MONTH").Name = "NearExpMonths"
                .Columns("NearExpMonths").Visible = False

                .Columns("BATCH_ID").HeaderText = "Batch"
                .Columns("BATCH_ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("BATCH_ID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("BATCH_ID").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("BATCH_ID").ReadOnly = True
                .Columns("BATCH_ID").Width = 80

                .Columns("MFG_DATE").HeaderText = "Mfg Date"
                .Columns("MFG_DATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("MFG_DATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("MFG_DATE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("MFG_DATE").ReadOnly = True
                .Columns("MFG_DATE").Width = 70

                .Columns("EXP_DATE").HeaderText = "Exp Date"
                .Columns("EXP_DATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("EXP_DATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("EXP_DATE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("EXP_DATE").ReadOnly = True
                .Columns("EXP_DATE").Width = 70

                ' Only renamed here. Header, width and visibility keep their defaults.
                .Columns("MAIN_ID").Name = "INV_ID"

                .Columns("OLD_INV_NO").HeaderText = "Invoice No"
                .Columns("OLD_INV_NO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("OLD_INV_NO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("OLD_INV_NO").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("OLD_INV_NO").Width = 80
                .Columns("OLD_INV_NO").ReadOnly = True
                .Columns("OLD_INV_NO").Name = "INV_NO"

                .Columns("OLD_DATE").HeaderText = "Invoice Date"
                .Columns("OLD_DATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("OLD_DATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("OLD_DATE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("OLD_DATE").Width = 70
                .Columns("OLD_DATE").ReadOnly = True
                .Columns("OLD_DATE").Name = "INV_DATE"

                .Columns("INV_QTY").HeaderText = "Inv Qty"
                .Columns("INV_QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_QTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("INV_QTY").ReadOnly = True
                .Columns("INV_QTY").Width = 55

                .Columns("INV_FQTY").HeaderText = "Inv Free"
                .Columns("INV_FQTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_FQTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_FQTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("INV_FQTY").ReadOnly = True
                .Columns("INV_FQTY").Width = 40

                ' No ReadOnly is set on QTY or FQTY, so the returned quantities stay editable.
                ' After the renames below they are reached as RET_QTY and RET_FQTY.
                .Columns("QTY").HeaderText = "Ret Qty"
                .Columns("QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("QTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("QTY").Width = 55
                .Columns("QTY").Name = "RET_QTY"

                .Columns("FQTY").HeaderText = "Ret Free"
                .Columns("FQTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FQTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("FQTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("FQTY").Width = 55
                .Columns("FQTY").Name = "RET_FQTY"

                .Columns("MRP").HeaderText = "Mrp"
                .Columns("MRP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("MRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("MRP").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("MRP").ReadOnly = True
                .Columns("MRP").Width = 60

                .Columns("PRICE").HeaderText = "Price"
                .Columns("PRICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PRICE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PRICE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("PRICE").ReadOnly = True
                .Columns("PRICE").Width = 60


                .Columns("STAX_RATE").HeaderText = "Tax %"
                .Columns("STAX_RATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("STAX_RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("STAX_RATE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("STAX_RATE").Width = 50
                .Columns("STAX_RATE").ReadOnly = True
                .Columns("STAX_RATE").Name = "STAX"

                .Columns("PROD_VALUE").HeaderText = "Value"
                .Columns("PROD_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PROD_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PROD_VALUE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("PROD_VALUE").Width = 60
                .Columns("PROD_VALUE").ReadOnly = True
                .Columns("PROD_VALUE").Name = "VALUE"

                ' The carton reference and carton count columns are renamed to C_REF_NO and C_NO.
                ' The block below depends on these renames, because it addresses the columns by
                ' their new names.
                .Columns("CARTON_REF_NO").HeaderText = "C.Ref No."
                .Columns("CARTON_REF_NO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("CARTON_REF_NO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("CARTON_REF_NO").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("CARTON_REF_NO").Name = "C_REF_NO"

                .Columns("NO_OF_CARTONS").HeaderText = "No.Of Cartons"
                .Columns("NO_OF_CARTONS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NO_OF_CARTONS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NO_OF_CARTONS").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("NO_OF_CARTONS").Name = "C_NO"
                ' The carton columns are shown at width 60 only when gstrCartonDetailsinRGA is
                ' "TRUE" in any letter case. Any other value hides both columns.
                If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                    .Columns("C_REF_NO").Width = 60
                    .Columns("C_NO").Width = 60
                Else
                    .Columns("C_REF_NO").Visible = False
                    .Columns("C_NO").Visible = False
                End If


                ' Reason column stays editable and is renamed "Reason" for later lookups.
                .Columns("REASON_NAME").HeaderText = "Reason"
                .Columns("REASON_NAME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("REASON_NAME").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("REASON_NAME").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("REASON_NAME").Width = 90
                .Columns("REASON_NAME").Name = "Reason"

                ' Renamed only, with no display settings applied.
                .Columns("UPDATE_STOCK").Name = "UpdateStock"
            End With


        Catch ex As Exception
            ' Any failure is wrapped with the original message, this form's type name and the name
            ' of the method that threw, then passed up to the caller instead of being shown here.
            Throw New ApplicationException(ex.Message + vbNewLine + TypeName(Me) + " : " + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs whenever an edit ends in any column and copies the row's RATE into PRICE. Val turns an
    ''' empty or non-numeric rate into 0, so PRICE becomes 0 in that case.
    ''' </summary>
    Private Sub dgrdInvDetails_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdInvDetails.CellEndEdit
        Try
            With dgrdInvDetails
                ' With no current row there is nothing to update, so the handler stops here.
                If .CurrentRow Is Nothing Then Exit Sub

                .Rows(e.RowIndex).Cells("PRICE").Value = Val(.Rows(e.RowIndex).Cells("RATE").Value)
            End With
            ' Clearing the filter makes the reason table's default view list every row again.
            dtReason.DefaultView.RowFilter = ""
        Catch ex As Exception
            ' Errors are shown in a message box rather than thrown, since nothing above an event
            ' handler would catch them.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the returned free quantity each time RET_QTY changes, but only in ADD or EDIT
    ''' mode, so values loaded in other modes are left as they are. Writing RET_FQTY raises this
    ''' event again, but for a column the Select does not match, so the update does not recurse.
    ''' </summary>
    Private Sub dgrdInvDetails_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdInvDetails.CellValueChanged
        Try
            If strMODE = "ADD" Or strMODE = "EDIT" Then
                With dgrdInvDetails
                    Select Case e.ColumnIndex
                        ' The case value is a column index looked up at run time, which VB Select
                        ' Case allows.
                        Case .Columns.Item("RET_QTY").Index
                            .Rows(e.RowIndex).Cells("RET_FQTY").Value = CalculateFree(dgrdInvDetails, e.RowIndex)
                    End Select
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Decimal key filter for numeric cells. Digits, the decimal point and backspace (character
    ''' code 8) pass through. Every other character is swallowed by setting Handled.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strEdited As String
        ' The column is checked on every key because the handler stays attached to the editing
        ' TextBox, which the grid can reuse when other cells are edited.
        If dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "RET_QTY" Or _
                    dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "INV_QTY" Or _
                    dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "INV_FQTY" Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("MRP").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("PRICE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("RATE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("STAX").Index Or _
                        dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("RET_FQTY").Index Then

            strEdited = CType(sender, System.Windows.Forms.TextBox).Text

            If "0123456789.".IndexOf(e.KeyChar) = -1 And Asc(e.KeyChar) <> 8 Then
                e.Handled = True
            End If

        Else
            ' Keys typed in columns outside the list pass through unchanged.
            e.Handled = False
        End If

    End Sub
    ''' <summary>
    ''' Same filter as TextBox_KeyPress but without the decimal point, so only whole numbers and
    ''' backspace can be typed. EditingControlShowing attaches it for INV_QTY and INV_FQTY.
    ''' </summary>
    Private Sub InvQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'if cell is invoice quantity cell..
        If dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "RET_QTY" Or _
                    dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "INV_QTY" Or _
                       dgrdInvDetails.Columns(dgrdInvDetails.CurrentCell.ColumnIndex).Name = "INV_FQTY" Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("MRP").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("PRICE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("RATE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("STAX").Index Or _
                        dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns.Item("RET_FQTY").Index Then
            If "0123456789".IndexOf(e.KeyChar) = -1 And Asc(e.KeyChar) <> 8 Then
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub
    ''' <summary>
    ''' Attaches a key filter when a cell's editing TextBox appears. RET_QTY, MRP, PRICE, RATE, STAX
    ''' and RET_FQTY get the decimal filter, while INV_QTY and INV_FQTY get the digits-only filter. If the
    ''' editing control is not a TextBox, CType throws InvalidCastException, and the Catch shows it
    ''' in a message box.
    ''' </summary>
    Private Sub dgrdInvDetails_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgrdInvDetails.EditingControlShowing
        Try
            If dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("RET_QTY").Index Or _
                dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("MRP").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("PRICE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("RATE").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("STAX").Index Or _
                    dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("RET_FQTY").Index Then
                Dim tb As System.Windows.Forms.TextBox
                tb = CType(e.Control, System.Windows.Forms.TextBox)
                RemoveHandler tb.KeyPress, AddressOf InvQty_KeyPress
                RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
                AddHandler tb.KeyPress, AddressOf TextBox_KeyPress
            ElseIf dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("INV_QTY").Index Then
                Dim textInv As System.Windows.Forms.TextBox
                'to differentiate invoice qty & others.
                textInv = CType(e.Control, System.Windows.Forms.TextBox)
                RemoveHandler textInv.KeyPress, AddressOf TextBox_KeyPress
                RemoveHandler textInv.KeyPress, AddressOf InvQty_KeyPress
                AddHandler textInv.KeyPress, AddressOf InvQty_KeyPress
            ElseIf dgrdInvDetails.CurrentCell.ColumnIndex = dgrdInvDetails.Columns("INV_FQTY").Index Then
                Dim textInv As System.Windows.Forms.TextBox
                textInv = CType(e.Control, System.Windows.Forms.TextBox)
                RemoveHandler textInv.KeyPress, AddressOf TextBox_KeyPress
                RemoveHandler textInv.KeyPress, AddressOf InvQty_KeyPress
                AddHandler textInv.KeyPress, AddressOf InvQty_KeyPress
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Returned free qty is invoice free qty × returned qty ÷ invoice qty, cut to a whole number.
    ''' The parameter shadows the form's grid field, so any grid with these column names can be
    ''' passed in. The result is 0 when INV_NO is "Inv". It is also 0 when the reason is one of the
    ''' two listed IDs and gstrFreeQtyForExpiredDamageReturn is not "TRUE". Every other row takes
    ''' the same formula in both branches.
    ''' </summary>
    Private Function CalculateFree(ByVal dgrdInvDetails As DataGridView, ByVal intRow As Integer) As Double
        Try

            Dim dblFQty As Double = 0
            Dim dblQty, dblRetQty As Double
            With dgrdInvDetails
                ' Rows whose INV_NO is "Inv" skip the calculation and return the initial 0.
                If .Rows(intRow).Cells("INV_NO").Value <> "Inv" Then
                    ' For these two reason IDs the free quantity is computed only when the setting
                    ' is on. For every other reason it is always computed.
                    If .Rows(intRow).Cells("REASON_ID").Value = "R000005" Or .Rows(intRow).Cells("REASON_ID").Value = "R000001" Then
                        If UCase(gstrFreeQtyForExpiredDamageReturn) = "TRUE" Then
                            ' The fractional part of the returned qty is dropped before the
                            ' proportion is taken, since TextBox_KeyPress lets "." be typed in
                            ' RET_QTY. For example, 7.8 becomes 7. If the cell value is Nothing,
                            ' ToString throws, and the error is rewrapped below.
                            If .Rows(intRow).Cells("RET_QTY").Value.ToString.Contains(".") Then
                                dblRetQty = Math.Floor(Val(.Rows(intRow).Cells("RET_QTY").Value))
                            Else
                                dblRetQty = Val(.Rows(intRow).Cells("RET_QTY").Value)
                            End If
                            ' Floor and Round differ when the proportion has a half or more. With
                            ' invoice qty 2, invoice free 3 and returned 1, the proportion is 1.5:
                            ' Floor gives 1 and Math.Round gives 2. Math.Round uses its default
                            ' round-half-to-even rule, so 2.5 gives 2 and 3.5 gives 4.
                            If gstrFreeQtyLowRound = "TRUE" Then
                                'Basic formula =  (dblRetQty / OrigQty) * origFQty 
                                dblFQty = Math.Floor((Val(.Rows(intRow).Cells("INV_FQTY").Value) * Val(dblRetQty)) / Val(.Rows(intRow).Cells("INV_QTY").Value))
                            Else
                                dblFQty = Math.Round((Val(.Rows(intRow).Cells("INV_FQTY").Value) * Val(dblRetQty)) / Val(.Rows(intRow).Cells("INV_QTY").Value))
                            End If
                        End If
                    Else
                        ' Same truncation of a decimal returned qty as the expired/damage branch.
                        If .Rows(intRow).Cells("RET_QTY").Value.ToString.Contains(".") Then
                            dblRetQty = Math.Floor(Val(.Rows(intRow).Cells("RET_QTY").Value))
                        Else
                            dblRetQty = Val(.Rows(intRow).Cells("RET_QTY").Value)
                        End If
                        ' Example: invoice qty 10, invoice free 3, returned 7 gives 21 / 10 = 2.1,
                        ' which becomes 2 under either rounding setting.
                        If gstrFreeQtyLowRound = "TRUE" Then
                            dblFQty = Math.Floor((Val(.Rows(intRow).Cells("INV_FQTY").Value) * Val(dblRetQty)) / Val(.Rows(intRow).Cells("INV_QTY").Value))
                        Else
                            dblFQty = Math.Round((Val(.Rows(intRow).Cells("INV_FQTY").Value) * Val(dblRetQty)) / Val(.Rows(intRow).Cells("INV_QTY").Value))
                        End If

                    End If
                End If
                ' dblFQty is already whole after Floor or Round, so rounding to two places leaves
                ' it unchanged. Because Val yields Double, an INV_QTY of 0 raises no error: the
                ' division gives Infinity, or NaN when the product is also 0, and such a result is
                ' returned as 0.
                If Double.IsInfinity(dblFQty) Or Double.IsNaN(dblFQty) Then dblFQty = 0
                Return Math.Round(dblFQty, 2)
            End With
        Catch ex As Exception
            ' Errors are rewrapped and rethrown, so CellValueChanged reports them in its message
            ' box.
            Throw New ApplicationException(ex.Message + vbNewLine + TypeName(Me) + " : " + ex.TargetSite.Name)
        End Try
    End Function

End Class

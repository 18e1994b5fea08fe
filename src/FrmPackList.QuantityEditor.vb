Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the header captions into row 0 of the grid passed in, which is late-bound. Each
    ''' EnumFlxOrd member supplies the column index for its caption.
    ''' </summary>
    Private Sub SetFlxOrdColLabels(ByVal GrdflxOrd)
        With GrdflxOrd
            .TextMatrix(0, EnumFlxOrd.Com_Doc_ID) = "CompDocID"
            .TextMatrix(0, EnumFlxOrd.DocID) = "DocID"
            .TextMatrix(0, EnumFlxOrd.ProdCODE) = "Product Code"
            .TextMatrix(0, EnumFlxOrd.MfgDate) = "Mfg Date"
            .TextMatrix(0, EnumFlxOrd.TaxRate) = "Tax Rate"
            .TextMatrix(0, EnumFlxOrd.OctRate) = "Oct Rate"
            .TextMatrix(0, EnumFlxOrd.DiscRate) = "Ds %"
            .TextMatrix(0, EnumFlxOrd.DiscPrice) = "Disc Price"
            .TextMatrix(0, EnumFlxOrd.UED) = "UED"
            .TextMatrix(0, EnumFlxOrd.isNearExpiry) = "isNearExpiry"
            .TextMatrix(0, EnumFlxOrd.SchemeNo) = "Sc No"
            .TextMatrix(0, EnumFlxOrd.ISTpg) = "ISTpg'"
            .TextMatrix(0, EnumFlxOrd.TRF) = "TRF"
            .TextMatrix(0, EnumFlxOrd.Rate1) = "PTR"
            .TextMatrix(0, EnumFlxOrd.Rate2) = "Rate2"
            .TextMatrix(0, EnumFlxOrd.Rate3) = "Rate3"
            .TextMatrix(0, EnumFlxOrd.Rate4) = "Rate4"
            .TextMatrix(0, EnumFlxOrd.Rate5) = "Rate5"
            .TextMatrix(0, EnumFlxOrd.Rate6) = "Rate6"
            .TextMatrix(0, EnumFlxOrd.Rate7) = "Rate7"
            .TextMatrix(0, EnumFlxOrd.Rate8) = "Rate8"
            .TextMatrix(0, EnumFlxOrd.Rate9) = "Rate9"
            .TextMatrix(0, EnumFlxOrd.SchemeType) = "Sc Type"
            .TextMatrix(0, EnumFlxOrd.LOBID) = "LOBID."
            .TextMatrix(0, EnumFlxOrd.GracePeriod) = "Gr.Pd"
            .TextMatrix(0, EnumFlxOrd.UCP) = "UCP"
            .TextMatrix(0, EnumFlxOrd.LOBName) = "Team"
            .TextMatrix(0, EnumFlxOrd.UOM) = "UoM"
            .TextMatrix(0, EnumFlxOrd.DelDate) = "Delivery Date"
            .TextMatrix(0, EnumFlxOrd.Rate) = "Rate"
            .TextMatrix(0, EnumFlxOrd.MRP) = "MRP"
            .TextMatrix(0, EnumFlxOrd.OrdQty) = "Actual Ord Qty"
            .TextMatrix(0, EnumFlxOrd.OrdRefQty) = "Ord Qty"
            .TextMatrix(0, EnumFlxOrd.AvlQty) = "Avl Qty"
            .TextMatrix(0, EnumFlxOrd.AlocQty) = "Alloc Qty"
            .TextMatrix(0, EnumFlxOrd.FreeQty) = "FreeQty"
            .TextMatrix(0, EnumFlxOrd.TotAlocQty) = "Tot Qty"
            .TextMatrix(0, EnumFlxOrd.InstSpPrice) = "In Sp.Price"
            .TextMatrix(0, EnumFlxOrd.SchemeSpPrice) = "Sc Sp.Price"
            .TextMatrix(0, EnumFlxOrd.ProdID) = "Product ID"
            .TextMatrix(0, EnumFlxOrd.ProdName) = "Product Name"

            .TextMatrix(0, EnumFlxOrd.BatchID) = "Batch. No"
            .TextMatrix(0, EnumFlxOrd.ExpDateNew) = "Exp Date"
            .TextMatrix(0, EnumFlxOrd.nrp) = "NRP"

        End With

    End Sub
    Private Sub FrmPackList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
    End Sub
    ''' <summary>
    ''' Moves an editor control over cell (iRow, iCol) and loads that cell's value into it. The grid
    ''' reports cell positions in twips, and dividing by 15 converts them to pixels at 15 twips per
    ''' pixel. For example, a CellTop of 300 twips becomes 20 pixels below the grid's top. The
    ''' control must share the grid's parent so that flx.top and flx.left mean the same origin.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            ' Cleared first so that setting Control.Text below fires TxtValue_TextChanged without
            ' the quantity cap being applied to the value being loaded.
            blnEnter_Cell = False
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + flx.CellTop / 15
            Control.Left = flx.left + flx.CellLeft / 15
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.Text
            ElseIf TypeOf Control Is ComboBox Then
                ' Selects the first list item that starts with the cell text. If none matches,
                ' FindString gives -1, which clears the selection.
                Control.SelectedIndex = Control.FindString(flx.Text)

            End If
        Catch ex As Exception
            ' Rethrows with the form's type name and the failing method's name appended to the
            ' message, for the caller to report.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

    End Sub
    Private Sub flxOrd_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If blnEnter_Cell Then
                If flxOrd.Row > 0 Then
                    ' Rows whose column 5 is blank get no editor placed over them.
                    If Not Trim(flxOrd.TextMatrix(flxOrd.Row, 5)) = "" Then
                        SetControl(TxtValue, flxOrd.Row, 23, flxOrd)
                        TxtValue.SelectionStart = 0
                        TxtValue.SelectionLength = TxtValue.Text.Length
                        TxtValue.Focus()
                        ' Restored after SetControl cleared it, so later typing is capped and
                        ' later cell exits are saved.
                        blnEnter_Cell = True
                    End If
                    ' The editor is shown only when allocation editing is allowed or TranType is
                    ' "STN". Otherwise it is hidden, but it has still been moved into place.
                    If UCase(gblnAllowAllocationEdit) = "TRUE" Or TranType = "STN" Then
                        TxtValue.Visible = True
                    Else
                        TxtValue.Visible = False
                    End If
                    TxtValue.SelectionStart = 0
                    TxtValue.SelectionLength = TxtValue.TextLength
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the editor's text back into column 23 of the row being left. Nothing is written when
    ''' column 16 holds 0 or column 5 is blank.
    ''' </summary>
    Private Sub flxOrd_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If blnEnter_Cell Then
                If flxOrd.Row > 0 Then
                    If flxOrd.TextMatrix(flxOrd.Row, 16) = 0 Then
                        Exit Sub
                    End If
                    If Not Trim(flxOrd.TextMatrix(flxOrd.Row, 5)) = "" Then
                        TxtValue.BringToFront()
                        TxtValue.Visible = True
                        ' A zero or non-numeric entry leaves the existing cell value untouched.
                        ' For example, typing "0" keeps whatever column 23 already held.
                        If Not Val(TxtValue.Text) = 0 Then
                            flxOrd.TextMatrix(flxOrd.Row, 23) = TxtValue.Text
                        End If


                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Enter or Down, and Up, commit the editor text to column 23 of the current row and then move
    ''' the editor one row. Unlike flxOrd_LeaveCell, the text is written even when it is zero.
    ''' </summary>
    Private Sub TxtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtValue.KeyDown
        Dim IsGoodToSave As Boolean = True
        Try
            If e.KeyValue = Keys.Decimal Then
                TxtValue.Text = TxtValue.Text
            End If
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
                ' On the last row the handler returns at once. Nothing is written and the buttons
                ' are not updated.
                If flxOrd.Rows - 1 = flxOrd.Row Then
                    Exit Sub
                End If

                If Not Trim(flxOrd.TextMatrix(flxOrd.Row, 5)) = "" Then
                    TxtValue.BringToFront()
                    TxtValue.Visible = True
                    flxOrd.TextMatrix(flxOrd.Row, 23) = TxtValue.Text
                End If
                flxOrd.Row = flxOrd.Row + 1
                SetControl(TxtValue, flxOrd.Row, 23, flxOrd)
                blnEnter_Cell = True
            ElseIf e.KeyCode = Keys.Up Then
                ' Row 0 is the header, so Up stops at row 1.
                If flxOrd.Row = 1 Then
                    Exit Sub
                End If

                If Not Trim(flxOrd.TextMatrix(flxOrd.Row, 5)) = "" Then
                    TxtValue.BringToFront()
                    TxtValue.Visible = True
                    flxOrd.TextMatrix(flxOrd.Row, 23) = TxtValue.Text
                End If
                flxOrd.Row = flxOrd.Row - 1
                SetControl(TxtValue, flxOrd.Row, 23, flxOrd)
                blnEnter_Cell = True

            End If
            CmdRefresh.Enabled = True
            ' IsGoodToSave is never set to False here, so CmdAllocate simply follows mblnCanSave.
            CmdAllocate.Enabled = IsGoodToSave And mblnCanSave
            TxtValue.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Caps the typed quantity at the value in column 20 of the current row. For example, if column
    ''' 20 holds "10" and the user types 15, the text is reset to 10. That reset fires this handler
    ''' again, but 10 is not greater than 10, so it stops there.
    ''' </summary>
    Private Sub TxtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValue.TextChanged
        Try

            If blnEnter_Cell Then
                If Val(TxtValue.Text) > Val(flxOrd.TextMatrix(flxOrd.Row, 20)) Then
                    TxtValue.Text = Val(flxOrd.TextMatrix(flxOrd.Row, 20))
                End If

            End If
            ' Runs on every change, including text loaded by SetControl, so any edit or
            ' repositioning re-enables refresh.
            CmdRefresh.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

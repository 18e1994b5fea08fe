Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the screen to browse mode and empties the grid back to its header row. BrowseState
    ''' runs first; the Edit button is re-enabled only if the grid still has more than two rows and
    ''' mblnCanEdit allows it. The Edit button is decided before the grid is cleared because Rows
    ''' drops to 1 afterwards.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Switch is always True here, so the Edit button's state depends only on mblnCanEdit.
        Dim Switch As Boolean = True
        Dim lng As Long

        Try
            Call BrowseState()
            With Me

                ' Rows counts the header row, so more than 2 means at least two data rows. With a
                ' single data row, Edit stays disabled.
                If .flxTax.Rows > 2 Then
                    .CmdEdit.Enabled = Switch And mblnCanEdit
                Else
                    .CmdEdit.Enabled = False
                End If

                ' CellFontBold acts on the current cell, so Col and Row are moved to each header
                ' cell in turn. The loop leaves Row at 0 and Col at the last column.
                For lng = 0 To .flxTax.Cols - 1
                    .flxTax.Col = lng
                    .flxTax.Row = 0
                    .flxTax.CellFontBold = False
                Next

                .cmbTaxType.SelectedIndex = -1
                .CmbProdName.Text = ""
                .txtOldTax.Text = ""
                .txtNewTax.Text = ""
                .flxTax.Clear()
                ' Setting Rows to 1 after Clear keeps only the header row.
                .flxTax.Rows = 1

                .cmbAnalysisName.Text = ""
                .cmbAttributeName.Text = ""


                Call MainFgColName()
                CmbProdName.SelectedIndex = -1
                ' Only when gStrLocCode is "HDOF" is the location combo re-enabled and cleared.
                ' Any other location keeps its selection and enabled state.
                If gStrLocCode = "HDOF" Then
                    .cmbLocation.Enabled = True
                    .cmbLocation.Text = ""
                    .CmbProdName.SelectedIndex = -1
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs in two stages. First, if not editing and the selected column is 1 or 5, a double-click
    ''' on a header cell other than column 0 sorts the grid through FlexSort. Then the Y/N flag
    ''' handling below always runs, whether or not the form is in edit mode.
    ''' </summary>
    Private Sub flxTax_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxTax.DblClick
        Dim strCellYN As String
        Dim i, j, k, L, m1, n1, o1, p As Integer
        Dim strCheck, strCheck1, strCheck2, strCheck3, strCheck4, strCheck5, strCheck6 As String

        Try
            If mblnEditFlag = False Then
                ' Rows greater than 1 means there is at least one data row to sort.
                If flxTax.Rows > 1 And (flxTax.ColSel = 5 Or flxTax.ColSel = 1) Then
                    If flxTax.MouseRow = 0 And Not flxTax.MouseCol = 0 Then
                        ' If FlexSort throws, the Catch below shows the error without setting
                        ' Visible back to True.
                        flxTax.Visible = False
                        Call FlexSort(flxTax)
                        flxTax.Visible = True
                    End If
                End If
            End If

            ' A header double-click sets a whole flag column; a body double-click flips one cell.
            ' The column is taken from ColSel, not MouseCol.
            If flxTax.MouseRow = 0 Then
                If flxTax.ColSel = 13 Then
                    ' The new value is the opposite of the first data row (row FixedRows). For
                    ' example, "Y" there turns every row "N", while "N" or blank turns every row
                    ' "Y".
                    If flxTax.TextMatrix(flxTax.FixedRows, 13) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    ' The loop starts at 1, which assumes the header is the only fixed row.
                    For i = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(i, 13) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 14 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 14) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For j = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(j, 14) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 15 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 15) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For k = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(k, 15) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 17 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 17) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For L = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(L, 17) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 19 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 19) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For m1 = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(m1, 19) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 20 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 20) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For n1 = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(n1, 20) = strCellYN
                    Next
                ElseIf flxTax.ColSel = 21 Then
                    If flxTax.TextMatrix(flxTax.FixedRows, 21) = "Y" Then
                        strCellYN = "N"
                    Else : strCellYN = "Y"
                    End If
                    For o1 = 1 To flxTax.Rows - 1
                        flxTax.TextMatrix(o1, 21) = strCellYN
                    Next
                End If
            Else
                ' Body double-click: flips the flag at RowSel in the selected column. Blank or "Y"
                ' becomes "N", "N" becomes "Y", and any other text is left unchanged.
                If flxTax.ColSel = 13 Then
                    strCheck = flxTax.TextMatrix(flxTax.RowSel, 13)
                    If strCheck = "Y" Or strCheck = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 13) = "N"
                    ElseIf strCheck = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 13) = "Y"
                    End If

                ElseIf flxTax.ColSel = 14 Then
                    strCheck1 = flxTax.TextMatrix(flxTax.RowSel, 14)
                    If strCheck1 = "Y" Or strCheck1 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 14) = "N"
                    ElseIf strCheck1 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 14) = "Y"
                    End If

                ElseIf flxTax.ColSel = 15 Then
                    strCheck2 = flxTax.TextMatrix(flxTax.RowSel, 15)
                    If strCheck2 = "Y" Or strCheck2 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 15) = "N"
                    ElseIf strCheck2 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 15) = "Y"
                    End If

                ElseIf flxTax.ColSel = 17 Then
                    strCheck3 = flxTax.TextMatrix(flxTax.RowSel, 17)
                    If strCheck3 = "Y" Or strCheck3 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 17) = "N"
                    ElseIf strCheck3 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 17) = "Y"
                    End If
                ElseIf flxTax.ColSel = 19 Then
                    strCheck4 = flxTax.TextMatrix(flxTax.RowSel, 19)
                    If strCheck4 = "Y" Or strCheck4 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 19) = "N"
                    ElseIf strCheck4 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 19) = "Y"
                    End If
                ElseIf flxTax.ColSel = 20 Then
                    strCheck5 = flxTax.TextMatrix(flxTax.RowSel, 20)
                    If strCheck5 = "Y" Or strCheck5 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 20) = "N"
                    ElseIf strCheck5 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 20) = "Y"
                    End If
                ElseIf flxTax.ColSel = 21 Then
                    strCheck6 = flxTax.TextMatrix(flxTax.RowSel, 21)
                    If strCheck6 = "Y" Or strCheck6 = "" Then
                        flxTax.TextMatrix(flxTax.RowSel, 21) = "N"
                    ElseIf strCheck6 = "N" Then
                        flxTax.TextMatrix(flxTax.RowSel, 21) = "Y"
                    End If
                ElseIf flxTax.ColSel = 25 + mintOtherTaxes Then
                    If flxTax.MouseRow = 0 And Not flxTax.MouseCol = 0 Then
                        If flxTax.MouseCol = (25 + mintOtherTaxes) Then
                            For p = 1 To flxTax.Rows - 1
                                flxTax.TextMatrix(p, 25 + mintOtherTaxes) = IIf(flxTax.TextMatrix(p, 25 + mintOtherTaxes) = "Y", "N", "Y")
                            Next
                        End If
                    Else
                        ' Here the toggle uses Row rather than RowSel, and any value other than
                        ' "Y", blank included, becomes "Y". That differs from the columns above,
                        ' where a blank becomes "N".
                        flxTax.TextMatrix(flxTax.Row, 25 + mintOtherTaxes) = IIf(flxTax.TextMatrix(flxTax.Row, 25 + mintOtherTaxes) = "Y", "N", "Y")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Lays the tax boxes over the current row. It proceeds only when editing, with no tax type
    ''' chosen and blnEnter_Cell True. Positions and values are loaded before the boxes are shown,
    ''' so they appear on the new row with that row's values.
    ''' </summary>
    Private Sub flxTax_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxTax.EnterCell
        Try
            If mblnEditFlag = True Then
                If cmbTaxType.Text = "" Then
                    If blnEnter_Cell = True Then

                        ' Remembers the column the user entered before the overlay is placed.
                        IntGrdCol = flxTax.Col
                        ' Reads each box's Tag as its column, so VerticallyAlignAllControlsonGrid
                        ' must already have run. Otherwise TextMatrix gets no column index.
                        Call HorizontallyAlignAllControlsOnGrid()
                        ' SetControlVisible(True) does not show the other-tax boxes, so they are
                        ' shown here, up to the mintOtherTaxes count.
                        If mintOtherTaxes > 0 Then txtTax1.Visible = True
                        If mintOtherTaxes > 1 Then txtTax2.Visible = True
                        If mintOtherTaxes > 2 Then txtTax3.Visible = True
                        If mintOtherTaxes > 3 Then txtTax4.Visible = True
                        If mintOtherTaxes > 4 Then txtTax5.Visible = True
                        If mintOtherTaxes > 5 Then txtTax6.Visible = True
                        If mintOtherTaxes > 6 Then txtTax7.Visible = True
                        If mintOtherTaxes > 7 Then txtTax8.Visible = True
                        If mintOtherTaxes > 8 Then txtTax9.Visible = True
                        Call SetControlVisible(True)
                        blnEnter_Cell = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Moves one overlay control to the current row and loads that row's cell from column
    ''' Control.Tag. Controls are handled late-bound through Object. CellTop and CellHeight are in
    ''' twips, and dividing by 15 gives pixels at 96 DPI; for example, a CellTop of 600 puts the
    ''' control 40 pixels below the grid's top.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = (flx.CellHeight / 15)

            If TypeOf (Control) Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf (Control) Is ComboBox Then
                ' For a combo, an empty cell clears the selection instead of assigning empty text.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf (Control) Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) <> "" Then
                    ' The cell text is converted to a date by late binding; text that does not
                    ' convert throws to the outer Catch.
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    Try
                        ' Any error from unchecking the picker is ignored, so an empty date cell
                        ' never stops the other controls from aligning.
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Rethrows with the form's type name and the failing method's name added to the
            ' message. The original exception is not attached, so the caller's MsgBox shows only
            ' this text.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns every overlay box to the current row and loads its value. Other-tax boxes are
    ''' included only up to the mintOtherTaxes count, and the GST boxes always are.
    ''' </summary>
    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            Call HorizontallyAlignControlOnGrid(txtLocalTax, flxTax)
            Call HorizontallyAlignControlOnGrid(txtOldSalesTax, flxTax)
            Call HorizontallyAlignControlOnGrid(txtSurcharge, flxTax)
            Call HorizontallyAlignControlOnGrid(txtExcisePer, flxTax)
            Call HorizontallyAlignControlOnGrid(txtExcAbtPer, flxTax)
            If mintOtherTaxes > 0 Then Call HorizontallyAlignControlOnGrid(txtTax1, flxTax)
            If mintOtherTaxes > 1 Then Call HorizontallyAlignControlOnGrid(txtTax2, flxTax)
            If mintOtherTaxes > 2 Then Call HorizontallyAlignControlOnGrid(txtTax3, flxTax)
            If mintOtherTaxes > 3 Then Call HorizontallyAlignControlOnGrid(txtTax4, flxTax)
            If mintOtherTaxes > 4 Then Call HorizontallyAlignControlOnGrid(txtTax5, flxTax)
            If mintOtherTaxes > 5 Then Call HorizontallyAlignControlOnGrid(txtTax6, flxTax)
            If mintOtherTaxes > 6 Then Call HorizontallyAlignControlOnGrid(txtTax7, flxTax)
            If mintOtherTaxes > 7 Then Call HorizontallyAlignControlOnGrid(txtTax8, flxTax)
            If mintOtherTaxes > 8 Then Call HorizontallyAlignControlOnGrid(txtTax9, flxTax)
            Call HorizontallyAlignControlOnGrid(TxtCGST, flxTax)
            Call HorizontallyAlignControlOnGrid(TxtSGST, flxTax)
            Call HorizontallyAlignControlOnGrid(TxtIGST, flxTax)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fixes each box's column, left edge and width, and records the column in the box's Tag for
    ''' HorizontallyAlignControlOnGrid. It changes flxTax.Col on every call and leaves it at 24, the
    ''' last column set.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()

        Try
            Call VerticallyAlignControlOnGrid(flxTax, 7, txtLocalTax)
            Call VerticallyAlignControlOnGrid(flxTax, 9, txtOldSalesTax)
            Call VerticallyAlignControlOnGrid(flxTax, 11, txtSurcharge)
            Call VerticallyAlignControlOnGrid(flxTax, 16, txtExcisePer)
            Call VerticallyAlignControlOnGrid(flxTax, 18, txtExcAbtPer)
            ' Other-tax columns start at 25. For example, mintOtherTaxes 3 aligns txtTax1 to
            ' txtTax3 over columns 25, 26 and 27.
            If mintOtherTaxes > 0 Then Call VerticallyAlignControlOnGrid(flxTax, 25, txtTax1)
            If mintOtherTaxes > 1 Then Call VerticallyAlignControlOnGrid(flxTax, 26, txtTax2)
            If mintOtherTaxes > 2 Then Call VerticallyAlignControlOnGrid(flxTax, 27, txtTax3)
            If mintOtherTaxes > 3 Then Call VerticallyAlignControlOnGrid(flxTax, 28, txtTax4)
            If mintOtherTaxes > 4 Then Call VerticallyAlignControlOnGrid(flxTax, 29, txtTax5)
            If mintOtherTaxes > 5 Then Call VerticallyAlignControlOnGrid(flxTax, 30, txtTax6)
            If mintOtherTaxes > 6 Then Call VerticallyAlignControlOnGrid(flxTax, 31, txtTax7)
            If mintOtherTaxes > 7 Then Call VerticallyAlignControlOnGrid(flxTax, 32, txtTax8)
            If mintOtherTaxes > 8 Then Call VerticallyAlignControlOnGrid(flxTax, 33, txtTax9)
            Call VerticallyAlignControlOnGrid(flxTax, 22, TxtCGST)
            Call VerticallyAlignControlOnGrid(flxTax, 23, TxtSGST)
            Call VerticallyAlignControlOnGrid(flxTax, 24, TxtIGST)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Makes EnumValue the current column so that CellWidth and CellLeft describe it, then converts
    ''' those twips to pixels. For example, a CellWidth of 1200 gives an 80-pixel-wide box.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            flx.Col = EnumValue
            cntl.Tag = EnumValue
            cntl.Width = flx.CellWidth / 15
            cntl.Left = flx.Left + (flx.CellLeft / 15)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' True shows the fixed tax and GST boxes, and False hides every box including the other-tax
    ''' boxes. Showing the other-tax boxes is left to the caller, by count.
    ''' </summary>
    Private Sub SetControlVisible(ByVal BlnValue As Boolean)
        txtLocalTax.Visible = BlnValue
        txtOldSalesTax.Visible = BlnValue
        txtSurcharge.Visible = BlnValue
        If Not BlnValue Then
            txtTax1.Visible = False
            txtTax2.Visible = False
            txtTax3.Visible = False
            txtTax4.Visible = False
            txtTax5.Visible = False
            txtTax6.Visible = False
            txtTax7.Visible = False
            txtTax8.Visible = False
            txtTax9.Visible = False
        End If
        ' Only when gstrExciseInvoice is "TRUE" are the excise boxes shown or hidden. Otherwise
        ' they keep whatever visibility they had.
        If gstrExciseInvoice = "TRUE" Then
            txtExcisePer.Visible = BlnValue
            txtExcAbtPer.Visible = BlnValue
        End If
        TxtCGST.Visible = BlnValue
        TxtSGST.Visible = BlnValue
        TxtIGST.Visible = BlnValue
    End Sub
    ''' <summary>
    ''' Selecting a tax type while editing switches between the two modes. Empty text puts the
    ''' per-cell overlay back through flxTax_EnterCell, still subject to blnEnter_Cell. Any other
    ''' text calls GridControls(False).
    ''' </summary>
    Private Sub cmbTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxType.SelectedIndexChanged
        Try
            With Me
                If mblnEditFlag = True Then
                    If .cmbTaxType.Text = "" Then
                        ' Calls the grid handler directly with the combo as sender;
                        ' flxTax_EnterCell does not use its sender or e.
                        Call .flxTax_EnterCell(sender, e)
                    Else
                        Call GridControls(False)
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Same mode switch as the selection handler, except that a click while editing also enables
    ''' Apply, whatever the combo's text.
    ''' </summary>
    Private Sub cmbTaxType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxType.Click
        Try
            With Me
                If mblnEditFlag = True Then
                    .cmdApply.Enabled = True
                    If .cmbTaxType.Text = "" Then
                        Call .flxTax_EnterCell(sender, e)
                    Else
                        Call GridControls(False)
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

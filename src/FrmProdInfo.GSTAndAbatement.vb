Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid column numbers. ShortName starts at 1 and each later member adds one, so KeyColumn is
    ''' 12, ExcAbtPer 18, CGST 22, SGST 23, IGST 24 and SelectUpdate 35. Inserting or reordering a
    ''' member shifts every column after it.
    ''' </summary>
    Private Enum EnFlx
        ShortName = 1
        LocID
        LocName
        ProductID
        ProductName
        MinimumQty
        LocalTax
        CentralTax
        ReturnsTax
        OctroiRate
        SurCharge
        KeyColumn

        TaxPG '13
        TaxOnMrp
        TaxOnFree
        ExcisePER
        ExciseOnMRP
        ExcAbtPer
        RtnTaxOnMRP
        RtnTaxOnFree
        TaxNetDisc
        CGST
        SGST
        IGST

        LastColumn
        Tax1
        Tax2
        Tax3
        Tax4
        Tax5
        Tax6
        Tax7
        Tax8
        Tax9
        SelectUpdate

    End Enum

    Private Sub txtExcAbtPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExcAbtPer.KeyDown
        Try
            ' Any key other than Escape, Left, Up, Right or Down leaves the handler here, before the
            ' Select Case is reached.
            If Not e.KeyCode = Keys.Escape And Not e.KeyCode = Keys.Left And Not e.KeyCode = Keys.Up And Not e.KeyCode = Keys.Right And Not e.KeyCode = Keys.Down Then
                Exit Sub
            End If
            Select Case e.KeyCode
                Case Keys.Left
                    If Not flxTax.Col = 1 Then
                        flxTax.Col = flxTax.Col - 1
                    End If
                    ' The cell-entry handler runs after every arrow key, even when the cell did
                    ' not move.
                    flxTax_EnterCell(sender, e)
                Case Keys.Up
                    ' Row 1 is the highest row these keys reach. At row 1 the selection stays put,
                    ' but the cell-entry handler below still runs.
                    If Not flxTax.Row = 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Right
                    ' Cols - 1 is the last column index, so with 25 columns the cell stops at
                    ' column 24.
                    If Not flxTax.Col = flxTax.Cols - 1 Then
                        flxTax.Col = flxTax.Col + 1
                    End If
                    flxTax_EnterCell(sender, e)

                Case Keys.Down

                    ' Rows - 1 is the last row index. fgrow is updated only when the row really
                    ' changes.
                    If Not flxTax.Row = flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)

            End Select

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtExcAbtPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExcAbtPer.KeyPress
        Try
            ' The key goes through both checks in order, and each sees the text as it was before
            ' this key. The first check has a ceiling of 9999999.99 and two decimals; the second
            ' has a ceiling of 100.
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtExcAbtPer.Text, 9999999.99, 2, False)
            Call NumericOnly(e, Asc(e.KeyChar), "", txtExcAbtPer.Text, 100)
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtExcAbtPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExcAbtPer.TextChanged
        If Trim(txtExcAbtPer.Text) = "" Then
            ' Blank or all-space text clears the cell rather than writing a zero.
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.ExcAbtPer) = ""
        ElseIf IsNumeric(txtExcAbtPer.Text) Then
            ' FormatNumber rounds to two places, so typing 7.5 stores 7.50 in column 18 of the
            ' selected row.
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.ExcAbtPer) = FormatNumber(txtExcAbtPer.Text, 2)
        End If
    End Sub

    Private Sub cmbAttributeName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAttributeName.SelectionChangeCommitted
        Dim DsLoc As New DataSet
        Dim BlLoc As New BusServices.WsProductInfo.WsProductInfo
        ' The attribute's SelectedValue is the only input to the service query.
        DsLoc = BlLoc.OpenProdAnalysis(cmbAttributeName.SelectedValue)
        ' DataSource is set before the value and display members, and the list is read from the
        ' table named ProdAnalysis.
        cmbAnalysisName.DataSource = DsLoc.Tables("ProdAnalysis")
        cmbAnalysisName.ValueMember = "PROD_ANAL_ID"
        cmbAnalysisName.DisplayMember = "PROD_ANAL_NAME"
        ' The list starts with no analysis selected. Setting the index in code does not raise
        ' SelectionChangeCommitted, so Fillcombo runs only once here.
        cmbAnalysisName.SelectedIndex = -1
        Call Fillcombo()

    End Sub

    Private Sub cmbAnalysisName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAnalysisName.SelectionChangeCommitted
        Call Fillcombo()
    End Sub

    ''' <summary>
    ''' A location change refreshes the list the same way, without touching the analysis list.
    ''' </summary>
    Private Sub cmbLocation_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectionChangeCommitted
        Call Fillcombo()
    End Sub

    Private Sub TxtCGST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCGST.KeyPress
        Try
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtCGST.Text, 9999999.99, 2, False)
            ' These are the same two checks as the exemption box, except that the limit is passed
            ' as the text "100".
            Call NumericOnly(e, Asc(e.KeyChar), "", TxtCGST.Text, "100")
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub TxtSGST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSGST.KeyPress
        Try
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtSGST.Text, 9999999.99, 2, False)
            Call NumericOnly(e, Asc(e.KeyChar), "", TxtSGST.Text, "100")
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub TxtIGST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGST.KeyPress
        Try
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtIGST.Text, 9999999.99, 2, False)
            Call NumericOnly(e, Asc(e.KeyChar), "", TxtIGST.Text, "100")
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub TxtCGST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCGST.TextChanged
        If Trim(TxtCGST.Text) = "" Then
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.CGST) = ""
        ElseIf IsNumeric(TxtCGST.Text) Then
            ' Typing 9 stores 9.00 in column 22 of the row held by RowSel.
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.CGST) = FormatNumber(TxtCGST.Text, 2)
        End If
    End Sub

    Private Sub TxtIGST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGST.TextChanged
        If Trim(TxtIGST.Text) = "" Then
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.IGST) = ""
        ElseIf IsNumeric(TxtIGST.Text) Then
            ' The IGST value goes to column 24 of the same selected row.
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.IGST) = FormatNumber(TxtIGST.Text, 2)
        End If
    End Sub

    Private Sub TxtSGST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSGST.TextChanged
        If Trim(TxtSGST.Text) = "" Then
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.SGST) = ""
        ElseIf IsNumeric(TxtSGST.Text) Then
            ' The SGST value goes to column 23, again with two decimals.
            flxTax.TextMatrix(flxTax.RowSel, EnFlx.SGST) = FormatNumber(TxtSGST.Text, 2)
        End If
    End Sub

End Class

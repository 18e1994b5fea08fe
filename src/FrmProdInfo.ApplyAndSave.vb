Option Strict Off
Option Explicit On

Imports System.Web
Imports VB = Microsoft.VisualBasic
Imports BusServices
Imports Utilities


Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes txtNewTax into the grid column of the chosen tax, either on every row ticked "Y"
    ''' (when txtOldTax is blank) or on every row whose current value equals txtOldTax; any error is
    ''' shown in a message box rather than raised.
    ''' </summary>
    Private Sub cmdApply_Click( _
       ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles cmdApply.Click

        Dim objProdInfo As New bsProductInfo
        Dim dsTaxDetails As New DataSet
        Dim strTaxType As String
        Dim intLoopCount, intRowNo As Integer
        Dim blnFlag As Boolean
        Try
            ' Apply does nothing unless the form is in edit mode.
            If mblnEditFlag = False Then Exit Sub

            If cmbTaxType.Text = "" Then
                MsgBox("Select a Tax.", MsgBoxStyle.Exclamation, "Message")
                cmbTaxType.Focus()
                Exit Sub
            End If

            ' col2 of the selected location is passed as the location code; "%" is used when no
            ' location is chosen.
            If cmbLocation.SelectedItem IsNot Nothing Then
                dsTaxDetails = objProdInfo.OpenOtherTaxes(cmbLocation.SelectedItem.col2)
            Else
                dsTaxDetails = objProdInfo.OpenOtherTaxes("%")
            End If

            'tax value to be applied to all rows
            If txtOldTax.Text = "" Then

                ' Selection mode: row 0 is the header row, so data rows run from 1 to Rows - 1.
                For intRowNo = 1 To flxTax.Rows - 1
                    ' Rows are taken only when the flag column holds "Y" in either case; any other
                    ' value leaves the row untouched.
                    If UCase(flxTax.TextMatrix(intRowNo, 25 + mintOtherTaxes)) = "Y" Then
                        blnFlag = True
                        strTaxType = UCase(cmbTaxType.Text)
                        Select Case strTaxType
                            Case "LST"
                                ' For the named taxes a blank new rate is stored as 0, while the
                                ' other-tax columns below get txtNewTax exactly as typed, blank
                                ' included.
                                flxTax.TextMatrix(intRowNo, 7) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "RTN. TAX"
                                flxTax.TextMatrix(intRowNo, 9) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "SC"
                                flxTax.TextMatrix(intRowNo, 11) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "EXCISE", "EXCISE%"
                                flxTax.TextMatrix(intRowNo, 16) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "EXCISE ABT %"
                                flxTax.TextMatrix(intRowNo, 18) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "CGST"
                                flxTax.TextMatrix(intRowNo, 22) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "SGST"
                                flxTax.TextMatrix(intRowNo, 23) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case "IGST"
                                flxTax.TextMatrix(intRowNo, 24) = IIf(txtNewTax.Text = "", 0, txtNewTax.Text)
                            Case Else
                                ' The column is found by its header: the header minus its last
                                ' four characters is upper-cased and compared with the trimmed
                                ' combo text, so they match only when the combo text's letters are
                                ' already upper case (a 10-character header is cut to its first
                                ' 6).
                                For intLoopCount = 0 To mintOtherTaxes - 1
                                    If Trim(cmbTaxType.Text) = UCase(Mid(flxTax.TextMatrix(0, 25 + intLoopCount), 1, _
                                    Len(flxTax.TextMatrix(0, 25 + intLoopCount)) - 4)) Then
                                        flxTax.TextMatrix(intRowNo, 25 + intLoopCount) = txtNewTax.Text
                                    End If
                                Next intLoopCount
                        End Select
                    End If
                Next intRowNo
                ' No ticked row means nothing changed, so Apply stays enabled and Save is not
                ' touched.
                If blnFlag = False Then
                    MsgBox("Select atleast 1 product for which to update the tax", MsgBoxStyle.Information, "Message")
                    flxTax.Focus()
                    flxTax.Col = flxTax.Cols - 1
                    Exit Sub
                End If

            Else

                Dim dblTempStr As String
                ' Old-value mode: every data row is scanned, and no "Y" selection is needed.
                For intRowNo = 1 To flxTax.Rows - 1
                    dblTempStr = UCase(cmbTaxType.Text)
                    Select Case dblTempStr
                        Case "LST"
                            ' Values are compared as numbers with blank read as 0, so an old rate
                            ' of 12.5 matches a cell holding "12.50", and a blank old rate matches
                            ' blank or zero cells; text that is not numeric makes CDbl throw,
                            ' which the Catch reports.
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 7) = "", 0, flxTax.TextMatrix(intRowNo, 7))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 7) = txtNewTax.Text
                            End If

                        Case "RTN. TAX"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 9) = "", 0, flxTax.TextMatrix(intRowNo, 9))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 9) = txtNewTax.Text
                            End If
                        Case "SC"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 11) = "", 0, flxTax.TextMatrix(intRowNo, 11))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 11) = txtNewTax.Text
                            End If
                        Case "EXCISE%", "EXCISE"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 16) = "", 0, flxTax.TextMatrix(intRowNo, 16))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 16) = txtNewTax.Text
                            End If
                        Case "EXCISE ABT %"
                            ' The cell is passed through Val here, so leading numeric text is read
                            ' and non-numeric text counts as 0 instead of throwing.
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 18) = "", 0, Val(flxTax.TextMatrix(intRowNo, 18)))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 18) = txtNewTax.Text
                            End If
                        Case "CGST"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 22) = "", 0, flxTax.TextMatrix(intRowNo, 22))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 22) = txtNewTax.Text
                            End If
                        Case "SGST"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 23) = "", 0, flxTax.TextMatrix(intRowNo, 23))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 23) = txtNewTax.Text
                            End If
                        Case "IGST"
                            If CDbl(IIf(flxTax.TextMatrix(intRowNo, 24) = "", 0, flxTax.TextMatrix(intRowNo, 24))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                blnFlag = True
                                flxTax.TextMatrix(intRowNo, 24) = txtNewTax.Text
                            End If
                        Case Else
                            For intLoopCount = 0 To mintOtherTaxes - 1
                                ' A value match on an other-tax column sets the found flag and
                                ' overwrites the cell only when that column's header also
                                ' matches the chosen tax.
                                If CDbl(IIf(flxTax.TextMatrix(intRowNo, 25 + intLoopCount) = "", 0, flxTax.TextMatrix(intRowNo, 25 + intLoopCount))) = CDbl(IIf(txtOldTax.Text = "", 0, txtOldTax.Text)) Then
                                    If Trim(cmbTaxType.Text) = UCase(Mid(flxTax.TextMatrix(0, 25 + intLoopCount), 1, _
                                    Len(flxTax.TextMatrix(0, 25 + intLoopCount)) - 4)) Then
                                        blnFlag = True
                                        flxTax.TextMatrix(intRowNo, 25 + intLoopCount) = txtNewTax.Text
                                    End If
                                End If
                            Next
                    End Select
                Next
                ' When no cell held the old rate, Apply stays enabled so the user can try another
                ' value.
                If blnFlag = False Then
                    MsgBox("Tax value not found...", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

            End If

            ' A successful apply locks Apply until the next edit, and Save becomes available only
            ' if saving is allowed.
            cmdApply.Enabled = False
            CmdSave.Enabled = True And mblnCanSave

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then in edit mode copies the whole grid into a DataSet and sends it
    ''' with the location and session values to UpdateData; afterwards it returns the form to browse
    ''' state and empties the grid and inputs.
    ''' </summary>
    Private Sub CmdSave_Click( _
       ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles CmdSave.Click

        ' Guards against running while Save is disabled, for example when called other than by a
        ' click.
        If (Not mblnCanSave) Or (CmdSave.Enabled = False) Then
            Exit Sub
        End If

        Dim objProdInfo As New BusServices.bsProductInfo
        Dim dsGrid As New DataSet
        Try
            If Not (mblnAddFlag Or mblnEditFlag) Then
                Exit Sub
            End If
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes

                    ' Validate checks the control that is losing focus; when it fails, nothing is
                    ' saved and the form is not reset.
                    If Not Me.Validate Then
                        If formState = 1 Then
                            formState = 2
                        End If
                        Exit Sub
                    End If

                    If mblnAddFlag Then
                    ElseIf mblnEditFlag Then
                        Dim strLocCode$, strStatus$
                        Dim dsflxTaxRates As DataSet

                        dsflxTaxRates = New DataSet
                        ' The table is built on the passed DataSet itself, and the return value is
                        ' not used; this must run before AddflxTaxToDataSet, which writes into
                        ' Tables(0) by header name.
                        Call GetFlxTaxDataSet(dsflxTaxRates)
                        dsflxTaxRates = Me.AddflxTaxToDataSet(dsflxTaxRates)

                        ' "%" stands for no specific location, as in cmdApply_Click.
                        strLocCode$ = "%"
                        If cmbLocation.SelectedItem IsNot Nothing Then
                            strLocCode$ = cmbLocation.SelectedItem.col2
                        End If

                        ' The status text returned by the service is shown to the user as it is.
                        strStatus = objProdInfo.UpdateData(dsflxTaxRates, strLocCode, gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                        MsgBox(strStatus, MsgBoxStyle.Information, "Message")

                    End If
                ' "No" saves nothing but still falls through to the reset below, discarding the
                ' grid edits.
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    If formState = 1 Then
                        formState = 2
                    End If
                    Exit Sub
            End Select
            ' Clearing both flags blocks Apply and Save until edit mode is entered again.
            mblnAddFlag = False : mblnEditFlag = False
            BrowseState()
            CmdEdit.Focus()
            With Me
                ' Removes bold from every header cell by moving the current cell across row 0.
                For i As Integer = 0 To .flxTax.Cols - 1
                    .flxTax.Col = i
                    .flxTax.Row = 0
                    .flxTax.CellFontBold = False
                Next
                .cmbTaxType.SelectedIndex = -1
                .CmbProdName.Text = ""
                .txtOldTax.Text = ""
                .txtNewTax.Text = ""
                ' Clear empties every cell, header row included, and Rows = 1 leaves only that
                ' row; MainFgColName runs once the grid is empty.
                .flxTax.Clear()
                .flxTax.Rows = 1
                .cmbAnalysisName.Text = ""
                .cmbAttributeName.Text = ""
                Call MainFgColName()
                ' Only for the "HDOF" login location is the location combo re-enabled and cleared;
                ' other locations keep their location.
                If gStrLocCode = "HDOF" Then
                    Me.cmbLocation.Enabled = True
                    .cmbLocation.Text = ""
                    .CmbProdName.SelectedIndex = -1
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a "TaxDetails" table to gridDS with one string column per grid header, skipping column
    ''' 0, and each column defaults to "".
    ''' </summary>
    Function GetFlxTaxDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim tblName As DataTable
            Dim intColNo As Integer
            Dim strColName As String

            tblName = gridDS.Tables.Add("TaxDetails")

            ' Header texts become column names, so two equal headers make Columns.Add throw.
            For intColNo = 1 To flxTax.Cols - 1
                strColName = flxTax.TextMatrix(0, intColNo)
                tblName.Columns.Add(strColName, Type.GetType("System.String"))
                tblName.Columns(strColName).DefaultValue = ""
            Next

        Catch ex As Exception
            ' Errors are rethrown with the form's type name and the failing method's name
            ' appended, and the save handler's Catch displays them.
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies each data row of the grid into a new row of DSGrd.Tables(0), matching cells to
    ''' columns by header text, and returns the same DataSet.
    ''' </summary>
    Private Function AddflxTaxToDataSet(ByVal DSGrd As DataSet) As DataSet
        Try
            Dim intColCount As Integer
            Dim strFieldName As String
            Dim drNewRow As DataRow
            Dim StrTitle As String


            For IntRowNo = 1 To flxTax.Rows - 1
                drNewRow = DSGrd.Tables(0).NewRow

                ' Column 0 is skipped here as in GetFlxTaxDataSet, so every header used here has a
                ' column in the table.
                For intColCount = 1 To flxTax.Cols - 1
                    strFieldName = flxTax.TextMatrix(0, intColCount)
                    StrTitle = flxTax.TextMatrix(IntRowNo, intColCount)

                    drNewRow(strFieldName) = flxTax.TextMatrix(IntRowNo, intColCount)

                Next intColCount
                ' Rows are added in grid order, one per data row; with only the header row the
                ' table stays empty.
                DSGrd.Tables(0).Rows.Add(drNewRow)
            Next IntRowNo
            Return DSGrd
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the first extra-tax box into column 25 of the selected row, the first other-tax
    ''' column.
    ''' </summary>
    Private Sub txtTax1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax1.TextChanged
        With Me
            If Trim(.txtTax1.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 25) = ""
            ElseIf IsNumeric(.txtTax1.Text) Then
                ' Numeric text is stored with two decimals, so "5" becomes "5.00"; blank text
                ' clears the cell.
                .flxTax.TextMatrix(.flxTax.RowSel, 25) = FormatNumber(.txtTax1.Text, 2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' txtTax2 to txtTax8 work the same way for columns 26 to 32, each writing to the row in
    ''' RowSel.
    ''' </summary>
    Private Sub txtTax2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax2.TextChanged
        With Me
            If Trim(.txtTax2.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 26) = ""
            ElseIf IsNumeric(.txtTax2.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 26) = FormatNumber(.txtTax2.Text, 2)
            End If
        End With
    End Sub

    Private Sub txtTax3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax3.TextChanged
        With Me
            If Trim(.txtTax3.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 27) = ""
            ElseIf IsNumeric(.txtTax3.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 27) = FormatNumber(.txtTax3.Text, 2)
            End If
        End With
    End Sub

    Private Sub txtTax4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax4.TextChanged
        With Me
            If Trim(.txtTax4.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 28) = ""
            ElseIf IsNumeric(.txtTax4.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 28) = FormatNumber(.txtTax4.Text, 2)
            End If
        End With
    End Sub

    Private Sub txtTax5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax5.TextChanged
        With Me
            If Trim(.txtTax5.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 29) = ""
            ElseIf IsNumeric(.txtTax5.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 29) = FormatNumber(.txtTax5.Text, 2)
            End If
        End With
    End Sub

    Private Sub txtTax6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax6.TextChanged
        With Me
            If Trim(.txtTax6.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 30) = ""
            ElseIf IsNumeric(.txtTax6.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 30) = FormatNumber(.txtTax6.Text, 2)
            End If
        End With
    End Sub

    Private Sub txtTax7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax7.TextChanged
        With Me
            If Trim(.txtTax7.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 31) = ""
            ElseIf IsNumeric(.txtTax7.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 31) = FormatNumber(.txtTax7.Text, 2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' txtTax8 feeds column 32, the eighth column after the fixed ones at 25.
    ''' </summary>
    Private Sub txtTax8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax8.TextChanged
        With Me
            If Trim(.txtTax8.Text) = "" Then
                .flxTax.TextMatrix(.flxTax.RowSel, 32) = ""
            ElseIf IsNumeric(.txtTax8.Text) Then
                .flxTax.TextMatrix(.flxTax.RowSel, 32) = FormatNumber(.txtTax8.Text, 2)
            End If
        End With
    End Sub
End Class

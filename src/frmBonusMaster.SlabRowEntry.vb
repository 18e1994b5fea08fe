Imports System.Data.SqlClient
Imports BusLogic
Imports VB = Microsoft.VisualBasic
Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks the row at fgrow only when the scheme type code is S000001 or S000002. Columns 1 to 4
    ''' must be filled and positive, and column 2 must not be below column 1; for any other scheme
    ''' type it returns True without checking. ablnMessage silences the incomplete, ordering and
    ''' slab-value messages, but the four positivity messages always show.
    ''' </summary>
    Public Function ValidateFlxRow(ByVal ablnMessage As Boolean) As Boolean
        Dim i As Integer
        ' Every Exit Function below leaves this False; only reaching the end of the Try block sets
        ' True.
        ValidateFlxRow = False

        Try
            With Me
                If VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000001" Or VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000002" Then

                    ' The empty check runs before the CDbl conversions below, so a blank cell
                    ' fails here instead of raising a conversion error.
                    If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) = "" Or VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) = "" Or VB.Trim(.fgrslab.TextMatrix(fgrow, 3)) = "" Or VB.Trim(.fgrslab.TextMatrix(fgrow, 4)) = "" Then
                        If ablnMessage = True Then
                            MsgBox("Incomplete Details ", MsgBoxStyle.Information, "Message")
                            If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                        End If
                        Exit Function
                    End If

                    ' Zero and negative values fail: "0" or "-5" stops here, while "0.5" passes.
                    If CDbl(.fgrslab.TextMatrix(fgrow, 1)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 1)) = 0 Then
                        MsgBox("Enter valid From_Slab amount.", MsgBoxStyle.Information, "Message")
                        .txtFromslab.Focus()
                        Exit Function
                    End If

                    If CDbl(.fgrslab.TextMatrix(fgrow, 2)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 2)) = 0 Then
                        MsgBox("Enter valid Up_Slab amount.", MsgBoxStyle.Information, "Message")
                        .txtUptoSlab.Focus()
                        Exit Function
                    End If

                    If CDbl(.fgrslab.TextMatrix(fgrow, 3)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 3)) = 0 Then
                        MsgBox("Enter valid Base_Value amount.", MsgBoxStyle.Information, "Message")
                        .txtBaseValue.Focus()
                        Exit Function
                    End If

                    If CDbl(.fgrslab.TextMatrix(fgrow, 4)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 4)) = 0 Then
                        MsgBox("Enter valid Free_value amount.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) <> "" Then
                        If VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) <> "" Then
                            ' Val compares the values as numbers, and equal values pass. A slab of
                            ' 10 to 10 is accepted, while 10 to 5 is rejected.
                            If Val(VB.Trim(.fgrslab.TextMatrix(fgrow, 2))) < Val(VB.Trim(.fgrslab.TextMatrix(fgrow, 1))) Then
                                If ablnMessage = True Then
                                    MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information, "Message")
                                    If .txtUptoSlab.Visible = True Then .txtUptoSlab.Focus()
                                End If
                                Exit Function

                            End If
                        End If
                    End If

                    If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) = 0 And VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) = 0 Then
                        If ablnMessage = True Then
                            MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information, "Message")
                            If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                        End If
                        Exit Function

                    End If
                End If
                ' fgrow moves to the grid's current row only after every check passes. A failing
                ' row stays the target of the text box handlers and is checked again next time.
                fgrow = .fgrslab.Row
            End With
            ValidateFlxRow = True
        Catch ex As Exception
            ' Any error is rethrown as an ApplicationException holding the message, the form's
            ' type name and the failing method name. That includes a CDbl conversion failure on
            ' non-numeric text. The Validated and DblClick handlers catch it and show it in a
            ' message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Checks the grid for clashing slabs in three passes and returns False at the first failure.
    ''' The first pass checks all complete rows pairwise for duplicates. The second looks for
    ''' duplicates of fgrow's From and Upto text among rows 1 to Rows - 2. The third requires
    ''' fgrow's From to be greater than the Upto of each of those rows that lies above fgrow.
    ''' </summary>
    Public Function ValidateSlabOther() As Boolean
        Dim i, j, k, l, ii, Count1 As Integer
        ValidateSlabOther = False

        Try
            With Me


                ' Row 0 is the header, so data rows start at 1, and a grid with only the header
                ' has nothing to compare.
                If .fgrslab.Rows > 1 Then
                    For i = 1 To .fgrslab.Rows - 1
                        ' Only rows with columns 1 to 3 all filled take part. A partly filled row
                        ' is neither checked nor used in comparisons.
                        If VB.Trim(.fgrslab.TextMatrix(i, 1)) <> "" And VB.Trim(.fgrslab.TextMatrix(i, 2)) <> "" And VB.Trim(.fgrslab.TextMatrix(i, 3)) <> "" Then
                            ' Every ordered pair of rows is visited, so a clash is found first
                            ' from the lowest i, and the grid then selects the other row, k.
                            For k = 1 To .fgrslab.Rows - 1
                                If VB.Trim(.fgrslab.TextMatrix(k, 1)) <> "" And VB.Trim(.fgrslab.TextMatrix(k, 2)) <> "" And VB.Trim(.fgrslab.TextMatrix(k, 3)) <> "" Then
                                    If i <> k Then
                                        ' For column 1, Val compares the values as numbers, so
                                        ' "10" and "10.0" count as the same From value.
                                        If Val(VB.Trim(.fgrslab.TextMatrix(k, 1))) = Val(VB.Trim(.fgrslab.TextMatrix(i, 1))) Or Val(VB.Trim(.fgrslab.TextMatrix(k, 2))) = Val(VB.Trim(.fgrslab.TextMatrix(i, 2))) Then
                                            MsgBox(" Duplicate Slab Entries.", MsgBoxStyle.Information, "Message")
                                            ' Selecting row k shows the user which row clashes.
                                            ' fgrow is left unchanged, so typing still edits
                                            ' fgrow's row.
                                            .fgrslab.Row = k
                                            If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next k
                        End If
                    Next i
                End If

                Count1 = 0
                ' Stops at Rows - 2, so the last grid row is never compared, and fgrow itself is
                ' skipped. Cells are compared as raw text, so "10" and "10.0" are not treated as
                ' equal here.
                For ii = 1 To .fgrslab.Rows - 2
                    If ii <> fgrow And VB.Trim(.fgrslab.TextMatrix(ii, 1)) <> "" Then
                        If .fgrslab.TextMatrix(ii, 1) = .fgrslab.TextMatrix(fgrow, 1) Then
                            MsgBox("Duplicate FromSlab Entry.", MsgBoxStyle.Information, "Message")
                            ' Clearing the text box also blanks column 1 of row fgrow, through
                            ' txtFromslab_TextChanged.
                            .txtFromslab.Text = ""
                            .txtFromslab.Focus()
                            Exit Function
                        End If
                    End If
                Next ii

                Count1 = 0
                For ii = 1 To .fgrslab.Rows - 2
                    If ii <> fgrow And VB.Trim(.fgrslab.TextMatrix(ii, 2)) <> "" Then
                        If .fgrslab.TextMatrix(ii, 2) = .fgrslab.TextMatrix(fgrow, 2) Then
                            MsgBox("Duplicate UptoSlab Entry.", MsgBoxStyle.Information, "Message")
                            ' Clearing the text box also blanks column 2 of row fgrow, through
                            ' txtUptoSlab_TextChanged.
                            .txtUptoSlab.Text = ""
                            .txtUptoSlab.Focus()
                            Exit Function
                        End If
                    End If
                Next ii

                Count1 = 0
                ' fgrow's From must be strictly above the Upto of every compared row that lies
                ' above fgrow. With row 1 as 1 to 10, a From of 10 fails
                ' because 10 <= 10, while 11 passes.
                For l = 1 To .fgrslab.Rows - 2
                    If l < fgrow Then
                        If VB.Trim(.fgrslab.TextMatrix(l, 2)) <> "" And VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) <> "" Then
                            ' CDbl throws on non-numeric text, and the Catch below rethrows that
                            ' as an ApplicationException.
                            If CDbl(VB.Trim(.fgrslab.TextMatrix(fgrow, 1))) <= CDbl(VB.Trim(.fgrslab.TextMatrix(l, 2))) Then
                                MsgBox("Invalid Slab Entry.", MsgBoxStyle.Information, "Message")
                                ' Reselects the row under test so the grid highlights the row
                                ' whose From value failed.
                                .fgrslab.Row = fgrow
                                If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                Next l

            End With
            ValidateSlabOther = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Applies the same row checks as ValidateFlxRow to columns 1 to 3 only, whatever scheme type
    ''' is selected. The column 3 message calls that value the grace period. It returns False at the
    ''' first failed check, and on success moves fgrow to the grid's current row.
    ''' </summary>
    Public Function ValidateFlxRowOther(ByVal ablnMessage As Boolean) As Boolean
        Dim i As Integer
        ValidateFlxRowOther = False

        Try
            With Me
                If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) = "" Or VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) = "" Or VB.Trim(.fgrslab.TextMatrix(fgrow, 3)) = "" Then
                    If ablnMessage = True Then
                        MsgBox("Incomplete Details ", MsgBoxStyle.Information, "Message")
                        If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                    End If
                    Exit Function
                End If

                If CDbl(.fgrslab.TextMatrix(fgrow, 1)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 1)) = 0 Then
                    MsgBox("Enter valid From_Slab amount.", MsgBoxStyle.Information, "Message")
                    .txtFromslab.Focus()
                    Exit Function
                End If

                If CDbl(.fgrslab.TextMatrix(fgrow, 2)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 2)) = 0 Then
                    MsgBox("Enter valid Up_Slab amount.", MsgBoxStyle.Information, "Message")
                    .txtUptoSlab.Focus()
                    Exit Function
                End If

                If CDbl(.fgrslab.TextMatrix(fgrow, 3)) < 0 Or CDbl(.fgrslab.TextMatrix(fgrow, 3)) = 0 Then
                    ' On this failure no text box takes focus and no row is selected.
                    MsgBox("Enter valid Grace Period.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) <> "" Then
                    If VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) <> "" Then
                        If Val(VB.Trim(.fgrslab.TextMatrix(fgrow, 2))) < Val(VB.Trim(.fgrslab.TextMatrix(fgrow, 1))) Then
                            If ablnMessage = True Then
                                MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information, "Message")
                                If .txtUptoSlab.Visible = True Then .txtUptoSlab.Focus()
                            End If
                            Exit Function


                        End If
                    End If
                End If

                If VB.Trim(.fgrslab.TextMatrix(fgrow, 1)) = 0 And VB.Trim(.fgrslab.TextMatrix(fgrow, 2)) = 0 Then
                    If ablnMessage = True Then
                        MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information, "Message")
                        If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                    End If
                    Exit Function
                End If
                ' fgrow is advanced only after all checks pass, so a failing row stays the one
                ' being edited.
                fgrow = .fgrslab.Row
            End With
            ValidateFlxRowOther = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Each TextChanged handler copies its text box into a fixed column of row fgrow as the user
    ''' types, so the validators read the typed values from the grid. The columns are From 1, Upto
    ''' 2, Base 3, Free 4, DiscRate 5 and DiscPrice 7.
    ''' </summary>
    Private Sub txtBaseValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaseValue.TextChanged
        fgrslab.TextMatrix(fgrow, 3) = txtBaseValue.Text
    End Sub

    Private Sub txtFreeValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFreeValue.TextChanged
        With Me
            .fgrslab.TextMatrix(fgrow, 4) = .txtFreeValue.Text
        End With
    End Sub

    ''' <summary>
    ''' The discount rate goes to column 5.
    ''' </summary>
    Private Sub txtDiscRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscRate.TextChanged
        With Me
            .fgrslab.TextMatrix(fgrow, 5) = .txtDiscRate.Text
        End With

    End Sub

    ''' <summary>
    ''' The discount price goes to column 7; none of the text boxes here writes column 6.
    ''' </summary>
    Private Sub txtDiscPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscPrice.TextChanged
        With Me
            .fgrslab.TextMatrix(fgrow, 7) = .txtDiscPrice.Text
        End With

    End Sub

    Private Sub txtFromslab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFromslab.TextChanged
        With Me
            .fgrslab.TextMatrix(fgrow, 1) = .txtFromslab.Text
        End With
    End Sub

    Private Sub txtUptoSlab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUptoSlab.TextChanged
        With Me
            .fgrslab.TextMatrix(fgrow, 2) = .txtUptoSlab.Text
        End With
    End Sub

    ''' <summary>
    ''' Runs when focus leaves txtBaseValue, only in add mode and only for the scheme codes listed
    ''' below, and first checks the grid with ValidateSlabOther. On the last row it uses
    ''' ValidateFlxRowOther and, if the row passes, appends a row and moves to it. On an earlier row
    ''' it uses ValidateFlxRow and moves down one row. Either way column 1 is selected and focus
    ''' returns to txtFromslab.
    ''' </summary>
    Private Sub txtBaseValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseValue.Validated
        Try
            Dim blnValid As Boolean

            With Me
                If mblnAddFlag = True Then
                    If VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000003" Or VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000004" Or VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000005" Or VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000006" Or VB.Trim(.cmbscheme_type.SelectedItem("col2")) = "S000007" Or VB.Trim(cmbscheme_type.SelectedItem("col2")) = "S000010" Or VB.Trim(cmbscheme_type.SelectedItem("col2")) = "S000011" Then
                        ' With only the header row there is no slab to validate.
                        If .fgrslab.Rows = 1 Then Exit Sub
                        If ValidateSlabOther() = True Then

                            ' The last row is the one that may grow the grid.
                            If .fgrslab.Row = .fgrslab.Rows - 1 Then
                                blnValid = ValidateFlxRowOther(True)
                                If blnValid = True Then
                                    ' Rows grows before Row is advanced, so the new row index
                                    ' exists when it is selected.
                                    .fgrslab.Rows = fgrslab.Rows + 1
                                    .fgrslab.Row = .fgrslab.Row + 1
                                    .fgrslab.Col = 1
                                    If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                    fgSettingAddEdit()

                                Else
                                    .fgrslab.Col = 1
                                    If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                    fgSettingAddEdit()

                                End If
                            Else
                                ' For the scheme codes admitted above, ValidateFlxRow performs no
                                ' checks and returns True, so this branch moves straight down a
                                ' row.
                                blnValid = ValidateFlxRow(True)
                                If blnValid = True Then
                                    ' The current row is below Rows - 1 here, so Row + 1 is always
                                    ' a valid row.
                                    .fgrslab.Row = .fgrslab.Row + 1
                                    .fgrslab.Col = 1
                                    If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                    fgSettingAddEdit()
                                Else
                                    .fgrslab.Col = 1
                                    If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                    fgSettingAddEdit()
                                End If
                            End If
                        End If
                    End If
                End If


            End With
        Catch ex As Exception
            ' Shows the rethrown validator errors and ends the handler without rethrowing.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbprod_short_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbprod_short_name.SelectedIndexChanged
        With Me
            If Not .cmbscheme_type.SelectedItem Is Nothing Then
                ' For scheme codes S000001 and S000002, the free product combo follows the product
                ' combo by index, which relies on both lists holding the same items in the same
                ' order.
                If .cmbscheme_type.SelectedItem("col2") = "S000001" Or .cmbscheme_type.SelectedItem("col2") = "S000002" Then
                    .cmbFreeProdName.SelectedIndex = .cmbprod_short_name.SelectedIndex
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' In add mode a double-click makes the clicked row the edit row. If that is the last row and
    ''' it passes ValidateFlxRow without messages, an empty row is appended, while the selection
    ''' stays on the clicked row.
    ''' </summary>
    Private Sub fgrslab_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgrslab.DblClick
        Try
            With Me
                If mblnAddFlag = True Then
                    ' fgrow is set before validating, so the clicked row is the one checked.
                    fgrow = .fgrslab.Row
                    If .fgrslab.Row = .fgrslab.Rows - 1 Then
                        ' False silences ValidateFlxRow's incomplete, ordering and slab-value
                        ' messages, but its positivity messages still show on failure.
                        If ValidateFlxRow(False) Then
                            .fgrslab.Rows = .fgrslab.Rows + 1
                        End If
                    End If
                    fgSettingAddEdit()
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as txtBaseValue_Validated but applies to every scheme type. It checks
    ''' the grid with ValidateSlab and uses ValidateFlxRow for both the last and earlier rows. The
    ''' header-only check here comes before the add-mode check.
    ''' </summary>
    Private Sub txtFreeValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFreeValue.Validated
        Try
            Dim blnValid As Boolean

            With Me
                If .fgrslab.Rows = 1 Then Exit Sub
                If mblnAddFlag = True Then

                    If ValidateSlab() = True Then
                        If .fgrslab.Row = .fgrslab.Rows - 1 Then
                            blnValid = ValidateFlxRow(True)
                            If blnValid = True Then
                                ' The new row is added before Row is advanced, so the selection
                                ' lands on the blank row.
                                .fgrslab.Rows = fgrslab.Rows + 1
                                .fgrslab.Row = .fgrslab.Row + 1
                                .fgrslab.Col = 1
                                If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                fgSettingAddEdit()

                            Else
                                .fgrslab.Col = 1
                                If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                fgSettingAddEdit()
                            End If
                        Else
                            blnValid = ValidateFlxRow(True)
                            If blnValid = True Then
                                ' The current row is not the last, so Row + 1 is always a valid
                                ' row.
                                .fgrslab.Row = .fgrslab.Row + 1
                                .fgrslab.Col = 1
                                If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                fgSettingAddEdit()
                            Else
                                .fgrslab.Col = 1
                                If (.txtFromslab.Visible = True) Then .txtFromslab.Focus()
                                fgSettingAddEdit()
                            End If
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            ' Errors raised by the validators are shown here and not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

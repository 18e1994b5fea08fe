Imports bscomponents
Imports bscomponents.defaulttextboxctl
Imports Microsoft.Office
Imports System.Windows.Forms
Imports Utilities
Imports System
Imports BusServices

Partial Public Class frmBonusMaster
	Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' Reports the first pair of overlapping slab rows. For each row i that ValidateGrid accepts on
    ''' column 1, its from-slab is tested against the closed range from..upto of every other row j.
    ''' Because all ordered pairs are tried, any two overlapping ranges are caught through whichever
    ''' one starts later. Returns True after showing the message, and False when no row clashes.
    ''' </summary>
    Private Function IsSlabConflict() As Boolean
        Try
            Dim linti As Integer
            Dim lintj As Integer
            Dim mblnFlag As Boolean = False
            With Me
                For linti = 1 To .fgrslab.Rows - 1
                    If ValidateGrid(linti, CStr(1) & "x", .fgrslab, False) = True Then
                        For lintj = 1 To .fgrslab.Rows - 1
                            If linti <> lintj Then
                                ' Bounds are inclusive, so touching ranges conflict. Rows 1–100
                                ' and 100–200 fail because the second row's from-slab 100 lies
                                ' within 1..100, while 1–99 and 100–200 pass. Row j is not passed
                                ' through ValidateGrid, so a blank row j reads as 0..0.
                                If Val(.fgrslab.TextMatrix(linti, 1)) >= Val(.fgrslab.TextMatrix(lintj, 1)) And Val(.fgrslab.TextMatrix(linti, 1)) <= Val(.fgrslab.TextMatrix(lintj, 2)) Then
                                    MsgBox("The slab range of the row: " & linti & " is in conflict with slab range of the Row: " & lintj, MsgBoxStyle.Information, "Messge")
                                    mblnFlag = True
                                    Return mblnFlag
                                End If
                            End If
                        Next
                    End If
                Next
                Return mblnFlag
            End With
        Catch ex As Exception
            ' Every method here rewraps failures the same way: the message gets the form's type
            ' name and the failing method's name appended. The original exception is not attached
            ' as InnerException, so callers see only the combined text.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Row-by-row slab validation before saving. The checks run in a fixed order for each row. The
    ''' first failure shows a message, moves focus to the related text box and returns False. True
    ''' comes back only when every row passes or the grid has no data rows. Most value checks apply
    ''' only where ValidateGrid accepts the cell.
    ''' </summary>
    Public Function ValidateSave(ByVal ablnMessage As Boolean) As Boolean
        Try
            Dim linti As Integer
            ValidateSave = False
            With Me
                If .fgrslab.Rows > 1 Then
                    For linti = 1 To .fgrslab.Rows - 1
                        If ValidateGrid(linti, CStr(1) & "x", .fgrslab, False) = True Then
                            ' The from-slab must be strictly positive. Val reads only a leading
                            ' number, so "abc" gives 0 and fails, while "12abc" gives 12 and
                            ' passes.
                            If Val(.fgrslab.TextMatrix(linti, 1)) < 0 Or Val(.fgrslab.TextMatrix(linti, 1)) = 0 Then
                                MsgBox("Enter valid From_Slab amount.", MsgBoxStyle.Information, "Message")
                                .txtFromslab.Focus()
                                Exit Function
                            End If
                        End If
                        If ValidateGrid(linti, CStr(2) & "x", .fgrslab, False) = True Then
                            If Val(.fgrslab.TextMatrix(linti, 2)) < 0 Or Val(.fgrslab.TextMatrix(linti, 2)) = 0 Then
                                MsgBox("Enter valid Up_Slab amount.", MsgBoxStyle.Information, "Message")
                                .txtUptoSlab.Focus()
                                Exit Function
                            End If
                        End If
                        ' Column 3 must be positive for all scheme types except S000005 and
                        ' S000011. Those two only forbid zero, so a negative value passes for
                        ' them.
                        If .cmbscheme_type.SelectedItem.col2 <> "S000005" And .cmbscheme_type.SelectedItem.col2 <> "S000011" Then
                            If ValidateGrid(linti, CStr(3) & "x", .fgrslab, False) = True Then
                                If Val(.fgrslab.TextMatrix(linti, 3)) < 0 Or Val(.fgrslab.TextMatrix(linti, 3)) = 0 Then
                                    MsgBox("Invalid Entry.", MsgBoxStyle.Information, "Message")
                                    .txtBaseValue.Focus()
                                    Exit Function
                                End If
                            End If
                        Else
                            If ValidateGrid(linti, CStr(3) & "x", .fgrslab, False) = True Then
                                If Val(.fgrslab.TextMatrix(linti, 3)) = 0 Then
                                    MsgBox("Invalid Entry.", MsgBoxStyle.Information, "Message")
                                    .txtBaseValue.Focus()
                                    Exit Function
                                End If
                            End If
                        End If
                        ' Column 4 is checked only for scheme types S000001 and S000002, where it
                        ' must be positive.
                        If .cmbscheme_type.SelectedItem.col2 = "S000001" Or .cmbscheme_type.SelectedItem.col2 = "S000002" Then
                            If ValidateGrid(linti, CStr(4) & "x", .fgrslab, False) = True Then
                                If Val(.fgrslab.TextMatrix(linti, 4)) < 0 Or Val(.fgrslab.TextMatrix(linti, 4)) = 0 Then
                                    MsgBox("Invalid Entry.", MsgBoxStyle.Information, "Message")
                                    .txtBaseValue.Focus()
                                    Exit Function
                                End If
                            End If
                        End If
                        ' Equal bounds are allowed: from 100 with up-to 100 passes, while from 100
                        ' with up-to 50 is rejected. The test is skipped when either cell is
                        ' blank.
                        If Trim(.fgrslab.TextMatrix(linti, 1)) <> "" Then
                            If Trim(.fgrslab.TextMatrix(linti, 2)) <> "" Then
                                If Val(Trim(.fgrslab.TextMatrix(linti, 2))) < Val(Trim(.fgrslab.TextMatrix(linti, 1))) Then
                                    MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information, "Message")
                                    If .txtUptoSlab.Visible = True Then .txtUptoSlab.Focus()
                                    Exit Function
                                End If
                            End If
                        End If
                        If ValidateGrid(linti, CStr(1) & "x", .fgrslab, False) = True And ValidateGrid(linti, CStr(2) & "x", .fgrslab, False) = True Then
                            If Val(.fgrslab.TextMatrix(linti, 1)) = 0 And Val(.fgrslab.TextMatrix(linti, 2)) = 0 Then
                                MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information, "Message")
                                If .txtFromslab.Visible = True Then .txtFromslab.Focus()
                                Exit Function
                            End If
                        End If
                        ' Column 3 is cross-checked by scheme type. For S000001 and S000002 it
                        ' must not exceed the up-to slab, so base 500 with up-to 400 fails and 400
                        ' passes. For S000003 it is a grace period capped at 365 inclusive, so 366
                        ' fails. Other types get no cross-check here.
                        If Trim(CStr(.cmbscheme_type.SelectedItem.col2)) <> "S000003" Then
                            If Trim(CStr(.cmbscheme_type.SelectedItem.col2)) = "S000001" Or Trim(CStr(.cmbscheme_type.SelectedItem.col2)) = "S000002" Then
                                If Val(.fgrslab.TextMatrix(linti, 3)) > Val(.fgrslab.TextMatrix(linti, 2)) Then
                                    MsgBox("Base_Value Should be Less than UpTo_Amount.", MsgBoxStyle.Information, "Message")
                                    If .txtBaseValue.Visible = True And .txtBaseValue.Enabled = True Then .txtBaseValue.Focus()
                                    Exit Function
                                End If
                            End If
                        Else
                            If Val(.fgrslab.TextMatrix(linti, 3)) > 365 Then
                                MsgBox("Grace period should be less than 365 for the row: " & linti & "", MsgBoxStyle.Information, "Message")
                                If .txtBaseValue.Visible = True And .txtBaseValue.Enabled = True Then .txtBaseValue.Focus()
                                Exit Function
                            End If
                        End If
                    Next
                End If
                ' Reached only when no check exited early.
                ValidateSave = True
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Completeness check for four-column slab rows. Rows are scanned from 1, and row 1 must be
    ''' filled. From row 2 on, the first completely blank row ends the scan, so rows below it are
    ''' never checked. A partly filled row, an up-to below the from-slab, or both slabs zero shows a
    ''' message, selects that grid row and returns False. Overlap between rows is left to
    ''' IsSlabConflict.
    ''' </summary>
    Private Function SlabDetailCheckOther() As Boolean
        Try
            Dim linti As Integer
            SlabDetailCheckOther = False
            With Me
                For linti = 1 To .fgrslab.Rows - 1
                    If linti > 1 Then
                        ' Each term compares a trimmed cell with an empty string. All four cells
                        ' blank marks the end of the entered rows.
                        If CLng(Val(Trim(.fgrslab.TextMatrix(linti, 1)) = "")) And CLng(Val(Trim(.fgrslab.TextMatrix(linti, 2)) = "")) And CLng(Val(Trim(.fgrslab.TextMatrix(linti, 3)) = "")) And CLng(Val(Trim(.fgrslab.TextMatrix(linti, 4)) = "")) Then
                            Exit For
                        End If
                    End If
                    ' Any single blank cell among columns 1–4 makes the row incomplete, including
                    ' row 1.
                    If CLng(Val(Trim(.fgrslab.TextMatrix(linti, 1)) = "")) Or CLng(Val(Trim(.fgrslab.TextMatrix(linti, 2)) = "")) Or CLng(Val(Trim(.fgrslab.TextMatrix(linti, 3)) = "")) Or CLng(Val(Trim(.fgrslab.TextMatrix(linti, 4)) = "")) Then
                        MsgBox("Incomplete Details.", MsgBoxStyle.Information, "Message")
                        .fgrslab.Row = linti
                        .fgrslab.Focus()
                        Exit Function
                    End If
                    If Not IsDBNull(Trim(.fgrslab.TextMatrix(linti, 1))) Then
                        If Not IsDBNull(Trim(.fgrslab.TextMatrix(linti, 2))) Then
                            If Val(Trim(.fgrslab.TextMatrix(linti, 2))) < Val(Trim(.fgrslab.TextMatrix(linti, 1))) Then
                                MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information, "Message")
                                .fgrslab.Row = linti
                                .fgrslab.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                    ' Catches rows that are filled but numerically empty, such as "0" and "0", or
                    ' text that Val reads as 0 in both slab cells.
                    If Val(Trim(.fgrslab.TextMatrix(linti, 1))) = 0 And Val(Trim(.fgrslab.TextMatrix(linti, 2))) = 0 Then
                        MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information, "Message")
                        .fgrslab.Row = linti
                        .fgrslab.Focus()
                        Exit Function
                    End If
                Next
                SlabDetailCheckOther = True
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Same scan order and messages as SlabDetailCheckOther, but only columns 1–3 must be filled,
    ''' so column 4 may stay blank and does not affect the end-of-rows test.
    ''' </summary>
    Private Function SlabDetailCheck() As Boolean
        Try
            Dim linti As Integer
            SlabDetailCheck = False
            With Me
                For linti = 1 To .fgrslab.Rows - 1
                    If linti > 1 Then
                        If CLng(Val(Trim(.fgrslab.TextMatrix(linti, 1)) = "")) And CLng(Val(Trim(.fgrslab.TextMatrix(linti, 2)) = "")) And CLng(Val(Trim(.fgrslab.TextMatrix(linti, 3)) = "")) Then
                            Exit For
                        End If
                    End If
                    If CLng(Val(Trim(.fgrslab.TextMatrix(linti, 1)) = "")) Or CLng(Val(Trim(.fgrslab.TextMatrix(linti, 2)) = "")) Or CLng(Val(Trim(.fgrslab.TextMatrix(linti, 3)) = "")) Then
                        MsgBox("Incomplete Details.", MsgBoxStyle.Information, "Message")
                        .fgrslab.Row = linti
                        .fgrslab.Focus()
                        Exit Function
                    End If
                    If Not IsDBNull(Trim(.fgrslab.TextMatrix(linti, 1))) Then
                        If Not IsDBNull(Trim(.fgrslab.TextMatrix(linti, 2))) Then
                            If Val(Trim(.fgrslab.TextMatrix(linti, 2))) < Val(Trim(.fgrslab.TextMatrix(linti, 1))) Then
                                MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information, "Message")
                                .fgrslab.Row = linti
                                .fgrslab.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                    If Val(Trim(.fgrslab.TextMatrix(linti, 1))) = 0 And Val(Trim(.fgrslab.TextMatrix(linti, 2))) = 0 Then
                        MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information, "Message")
                        .fgrslab.Row = linti
                        .fgrslab.Focus()
                        Exit Function
                    End If
                Next
                SlabDetailCheck = True
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Add-mode guard against saving a scheme that clashes with an existing one. It builds filter
    ''' values from the combos, then runs two lookups in order. IsSchemeExists matches on scheme
    ''' type, period, product, location, account, customer type, tax base and the order-based
    ''' doctor. ValidateForValueDiscountScheme then matches on the same values minus product and
    ''' doctor. The first lookup that returns rows shows that scheme's number and makes the function
    ''' return True.
    ''' </summary>
    Public Function IsDuplicateScheme() As Boolean
        Dim strloc_id As String
        Dim strcust_type_id As String
        Dim stracc_Name As String
        Dim strTaxBAse As String
        Dim strprod_short_name As String
        Dim blnIsOrderBased As Boolean
        Dim strDoctor As String
        Dim objBonusMaster As New bsBonusMaster
        Dim dsTemp As New DataSet
        Dim dsTemp1 As New DataSet
        Dim blnVFlag As Boolean = True
        Try
            If mblnAddFlag = True Then
                With Me
                    ' Empty combo text maps to an empty string for product, location and customer
                    ' type, but account and tax base stay unassigned (Nothing) when blank. The
                    ' combos are read from different columns: col3 for product, account and
                    ' doctor, and col2 for location, customer type and tax base.
                    If Trim(.cmbprod_short_name.Text) <> "" Then
                        strprod_short_name = Trim(.cmbprod_short_name.SelectedItem.col3)
                    Else
                        strprod_short_name = ""
                    End If

                    If Trim(.cmbloc_id.Text) <> "" Then
                        strloc_id = Trim(.cmbloc_id.SelectedItem.col2)
                    Else
                        strloc_id = ""
                    End If

                    If Trim(.cmbcust_type_id.Text) <> "" Then
                        strcust_type_id = Trim(.cmbcust_type_id.SelectedItem.col2)
                    Else
                        strcust_type_id = ""
                    End If
                    If Trim(.cmbacc_Name.Text) <> "" Then
                        stracc_Name = Trim(.cmbacc_Name.SelectedItem.col3)
                    End If
                    If Trim(.cmbTaxBase.Text) <> "" Then
                        strTaxBAse = Trim(.cmbTaxBase.SelectedItem.col2)
                    End If
                    ' The doctor filter applies only when Order Based is ticked and a doctor is
                    ' actually selected. Otherwise blnIsOrderBased stays False and strDoctor stays
                    ' Nothing.
                    If chkOrderBased.Checked And (.CmbDoctor.SelectedItem Is Nothing = False) Then
                        blnIsOrderBased = True
                        strDoctor = Trim(.CmbDoctor.SelectedItem.col3)
                    End If

                    dsTemp1 = objBonusMaster.IsSchemeExists(.cmbscheme_type.SelectedItem.col2, .medfrom_dt.Value, strprod_short_name, strloc_id, stracc_Name, strcust_type_id, strTaxBAse, medupto_dt.Value, blnIsOrderBased, strDoctor)

                    ' Only the first matching row's SCHEME_NO is reported, even when several
                    ' existing schemes match.
                    If dsTemp1.Tables(0).DefaultView.Count > 0 Then
                        ' The message names the product by its col1 text when a product is chosen;
                        ' otherwise it refers only to the period.
                        If .cmbprod_short_name.Text = "" Then
                            MsgBox("Scheme already exists in Scheme No: " & Trim(dsTemp1.Tables(0).DefaultView(0).Item("SCHEME_NO")) & " for the entered period.", MsgBoxStyle.Information, "Message")
                        Else
                            MsgBox("Scheme for the product: " & Trim(.cmbprod_short_name.SelectedItem.col1) & " already exists in Scheme No: " & Trim(dsTemp1.Tables(0).DefaultView(0).Item("SCHEME_NO")) & " for the entered period.", MsgBoxStyle.Information, "Message")
                        End If

                        Return blnVFlag
                    End If

                    ' Reached only when the first lookup found nothing, so at most one message is
                    ' ever shown.
                    dsTemp = objBonusMaster.ValidateForValueDiscountScheme(.cmbscheme_type.SelectedItem.col2, strloc_id, stracc_Name, strcust_type_id, strTaxBAse, medfrom_dt.Value, medupto_dt.Value)
                    If dsTemp.Tables(0).DefaultView.Count > 0 Then
                        MsgBox("Scheme Conflict with scheme No " & dsTemp.Tables(0).DefaultView(0).Item("SCHEME_NO"))
                        Return blnVFlag
                    End If

                End With
                ' Both lookups came back empty, so there is no clash. This is the only place the
                ' result becomes False.
                blnVFlag = False
            End If
            dsTemp = Nothing
            dsTemp1 = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Return blnVFlag
    End Function
#End Region

#Region "Form Functions"

#End Region

End Class

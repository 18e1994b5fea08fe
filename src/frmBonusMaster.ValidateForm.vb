Imports BusServices.bsMiscelleanous
Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False on any failed check, and rethrows runtime errors rather than returning.
    ''' </summary>
    Public Function validateForm() As Boolean
        Dim chk As Boolean
        Dim strOption As String
        Dim objMiscellaneous As New BusServices.bsMiscelleanous
        Dim strFileName As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
        Try
            ' The parameter comes from IbisParameters.xml for the current company, LOB and
            ' location codes; only the exact text "TRUE" turns on the doctor rule near the end.
            strOption = objMiscellaneous.returnParamValue(gstrCompCode, gstrLOBCode, gstrLocCode, "gblnIsInstMandatoryOnScheme", strFileName, "")
            ' Set first so that every Exit Function below returns False.
            validateForm = False

            With Me
                If Trim(.cmbscheme_type.Text) = "" Or Trim(.cmbscheme_type.Text) = "" Then
                    MsgBox("Select a Scheme type", MsgBoxStyle.Information, "Message")
                    .cmbscheme_type.Focus()
                    Exit Function
                End If

                ' The date checks below are all gated on add or edit mode, so in any other mode
                ' the dates pass unchecked.
                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If Trim(.medfrom_dt.Text) = "" Then
                        MsgBox("Enter From Date.", MsgBoxStyle.Information, "Message")
                        If .medfrom_dt.Enabled Then .medfrom_dt.Focus()
                        Exit Function
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If Not Trim(.medfrom_dt.Text) = "" Then
                        If Not IsDate(.medfrom_dt.Value) Then
                            MsgBox("Enter Valid From Date.", MsgBoxStyle.Information, "Message")
                            If .medfrom_dt.Enabled Then .medfrom_dt.Focus()
                            Exit Function
                        End If
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If Trim(.medupto_dt.Text) = "" Then
                        MsgBox("Enter To Date.", MsgBoxStyle.Information, "Message")
                        If .medupto_dt.Enabled Then .medupto_dt.Focus()
                        Exit Function
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If Not Trim(.medupto_dt.Text) = "" Then
                        If Not IsDate(.medupto_dt.Value) Then
                            MsgBox("Enter Valid Upto Date.", MsgBoxStyle.Information, "Message")
                            If .medupto_dt.Enabled Then .medupto_dt.Focus()
                            Exit Function
                        End If
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If IsDate(.medfrom_dt.Text) Then
                        If IsDate(.medupto_dt.Value) Then
                            If Not (Trim(.medfrom_dt.Text) = "") And Not (Trim(.medupto_dt.Text) = "") Then
                                ' Equal dates pass; for example From 10-Jan and To 05-Jan fail
                                ' here, while 10-Jan to 10-Jan is accepted.
                                If CDate(Trim(.medupto_dt.Value)) < CDate(Trim(.medfrom_dt.Value)) Then
                                    MsgBox("ToDate should be greater or equal to FromDate.", MsgBoxStyle.Information, "Message")
                                    If .medupto_dt.Enabled Then .medupto_dt.Focus()
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If

                If mblnEditFlag = True Then
                    ' This edit-only rule is checked separately from the range check. For example,
                    ' with oldDate 31-Mar, a To Date of 15-Mar is rejected and 31-Mar is accepted.
                    If CDate(Trim(.medupto_dt.Value)) < oldDate Then
                        MsgBox("To Date should be greater than or equal to " & oldDate, MsgBoxStyle.Information, "Message")
                        .medupto_dt.Focus()
                        Exit Function
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    ' The product is required for every scheme type except the two codes listed,
                    ' which are read from col2 of the selected scheme type.
                    If Not Trim(.cmbscheme_type.SelectedItem.col2) = "S000006" And Not Trim(.cmbscheme_type.SelectedItem.col2) = "S000007" Then
                        If Trim(.cmbprod_short_name.Text) = "" Then
                            MsgBox("Select a valid Product on which the scheme is.", MsgBoxStyle.Information, "Message")
                            .cmbprod_short_name.Focus()
                            Exit Function
                        End If
                    End If
                End If

                If mblnAddFlag = True Or mblnEditFlag = True Then
                    If .cmbscheme_type.SelectedItem.col2 = CStr(6) Then
                        If Trim(.txtGrace_period.Text) = "" Then
                            MsgBox("Enter the Grace Period.", MsgBoxStyle.Information, "Message")
                            .txtGrace_period.Focus()
                            Exit Function
                        End If
                        ' Val reads only a leading number, so "abc" gives 0 and is rejected, while
                        ' "5 days" gives 5 and passes.
                        If Val(.txtGrace_period.Text) = 0 OrElse Val(.txtGrace_period.Text) < 0 Then
                            MsgBox("Enter Valid Grace Period.", MsgBoxStyle.Information, "Message")
                            .txtGrace_period.Focus()
                            Exit Function
                        End If
                    End If
                End If

                '' To validate Grace period for bonus types
                If .cmbscheme_type.SelectedItem.col2 = "3" Or .cmbscheme_type.SelectedItem.col2 = "7" Then
                    ' For codes "3" and "7" the same text box must hold a positive number. The
                    ' message drops the label's last character, so a label of "Bonus:" shows
                    ' "Enter Valid Bonus.".
                    If Val(.txtGrace_period.Text) <= 0 Then
                        MsgBox("Enter Valid " & LSet(.lblBonus.Text, Len(lblBonus.Text) - 1) & ".", MsgBoxStyle.Information, "Message")
                        .txtGrace_period.Focus()
                        Exit Function
                    End If
                End If

                If .cmbscheme_type.SelectedItem.col2 = "S000003" Then
                    ' A zero invoice value is only a warning; answering Yes lets validation carry
                    ' on.
                    If Val(txtInvValue.Text) = 0 Then
                        If MsgBox("Wish to continue with Zero Invoice Value", MsgBoxStyle.YesNo, "Meaasge") = MsgBoxResult.No Then
                            txtInvValue.Focus()
                            Exit Function
                        End If
                    End If
                End If

                ' Slab rows are checked only while the grid is shown. Row 0 is skipped and rows 1
                ' to Rows - 1 are walked.
                If fgrslab.Visible = True Then
                    Dim inti As Integer
                    Dim intcount As Integer
                    Dim chkFalsetrue As Boolean

                    intcount = .fgrslab.Rows - 1

                    For inti = 1 To intcount
                        chkFalsetrue = False
                        ' The column list is numbers joined by "x", so this call passes "1x"; its
                        ' result decides whether the row is treated as filled.
                        chk = ValidateGrid(inti, 1 & "x", .fgrslab, False)

                        If chk = True Then

                            Select Case .cmbscheme_type.SelectedItem.col2
                                Case CStr(1), CStr(2)
                                    ' Each scheme type code checks its own set of columns for a
                                    ' filled row.
                                    chkFalsetrue = ValidateGrid(inti, 1 & "x" & 2 & "x" & 3 & "x" & 4 & "x", .fgrslab, False)
                                    If .txtFromslab.Visible = True Then
                                    End If
                                Case CStr(3)
                                    chkFalsetrue = ValidateGrid(inti, 1 & "x" & 2 & "x" & 7 & "x", .fgrslab, False)
                                Case CStr(5)
                                    chkFalsetrue = ValidateGrid(inti, 1 & "x" & 2 & "x" & 4 & "x", .fgrslab, False)
                                Case Else
                                    ' For other scheme type codes, a filled row needs no further
                                    ' column checks.
                                    chkFalsetrue = True
                            End Select
                        Else
                            ' A blank first row stops validation. Later blank rows are let through
                            ' and the loop goes on, so trailing empty rows are allowed.
                            If inti = 1 Then
                                chkFalsetrue = False
                                MsgBox("Please enter the Slab Details.", MsgBoxStyle.Information, "Message")
                            Else
                                chkFalsetrue = True
                            End If
                        End If

                        ' One bad row ends the whole validation.
                        If chkFalsetrue = False Then Exit Function
                    Next

                    ' These run in order after every row passes: uniqueness of From, then
                    ' IsProperSlab, IsSlabConflict and ValidateSave(False). Only the uniqueness
                    ' failure shows a message here.
                    If Not IsUniqueSlab() Then
                        MsgBox("From field in Slab should be unique.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    If Not IsProperSlab() Then
                        Exit Function
                    End If

                    If IsSlabConflict() Then
                        Exit Function
                    End If
                    If Not ValidateSave(False) Then
                        Exit Function
                    End If
                End If

                ' This choice runs whether or not the grid is visible. The two listed codes use
                ' SlabDetailCheckOther and all other codes use SlabDetailCheck.
                If Trim(.cmbscheme_type.SelectedItem.col2) = "S000001" Or Trim(.cmbscheme_type.SelectedItem.col2) = "S000002" Then
                    If Not SlabDetailCheckOther() Then
                        Exit Function
                    End If
                Else
                    If Not SlabDetailCheck() Then
                        Exit Function
                    End If
                End If


                ' For the two listed codes, a chosen free product whose col3 differs from the main
                ' product's col3 ticks chkIsExclusive. A blank or matching free product leaves the
                ' box as it was, and every other scheme type clears it. This happens before the
                ' remaining checks, so the change stays even if a later check fails.
                If Trim(.cmbscheme_type.SelectedItem.col2) = "S000001" Or Trim(.cmbscheme_type.SelectedItem.col2) = "S000002" Then
                    If Trim(.cmbFreeProdName.Text) = "" Then
                    Else
                        If .cmbFreeProdName.SelectedItem.col3 <> .cmbprod_short_name.SelectedItem.col3 Then
                            .chkIsExclusive.Checked = True
                        Else

                        End If
                    End If
                Else
                    .chkIsExclusive.Checked = False
                End If
                ' The doctor is required only when all three hold: order-based is ticked, no
                ' doctor is chosen and the parameter read at the start is "TRUE".
                If .chkOrderBased.Checked = True And Trim(.CmbDoctor.Text) = "" And strOption = "TRUE" Then
                    MsgBox("If 'For Inst. Only' is selected then Doctor Name selection is compalsory.", MsgBoxStyle.Information, "Sales And Distribution")
                    Exit Function
                End If

            End With
            ' The duplicate check runs last and shows no message of its own here.
            If mblnAddFlag = True Or mblnEditFlag = True Then
                If IsDuplicateScheme() Then Exit Function
            End If

            validateForm = True

        Catch exp As Exception

            ' Any runtime error, for example reading col2 when nothing is selected, reaches the
            ' caller as an ApplicationException. It carries the original message, the form's type
            ' name and the name of the failing method.
            Throw New ApplicationException(exp.Message + vbCrLf + TypeName(Me) + ":" + exp.TargetSite.Name)
        End Try

    End Function

End Class

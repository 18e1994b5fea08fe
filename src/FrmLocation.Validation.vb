#Region " Imports "
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
#End Region


Partial Public Class FrmLocation
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Checks the location form's fields in a fixed order. At the first rule that fails, it shows a
    ''' message box, moves focus to the offending control or grid cell and returns False; True is
    ''' returned only when every rule passes. Header fields (code, name, type, start date, state)
    ''' come first, then the tax and licence numbers, the pay-in slip range, the loading rates, the
    ''' commission slab grid and the insurance details. The slab grid is checked row by row and then
    ''' row against row, and IsUniqueLocation is consulted last, only in add mode. Any exception is
    ''' rethrown as an ApplicationException built from the message, the form's type name and the
    ''' throwing method's name.
    ''' </summary>
    Private Function FormValidation() As Boolean

        Try
            ' The result defaults to False, so every Exit Function below returns False without
            ' setting it again; only the assignment after all checks turns it True.
            FormValidation = False
            With Me
                Dim lstrLocCaption As String = "Location ID"
                Dim lstrLocNameCaption As String = "Location Name"
                Dim lstrLOC_TYPECaption As String = "Location"

                ' Code for Location ID
                If Trim(.txtLoc_ID.Text) = "" Then
                    ' The caption variable feeds both ID messages, so the blank-code and
                    ' wrong-length messages name the field the same way.
                    MsgBox("Enter " & lstrLocCaption & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    ' Focus is moved only when the ID box is enabled; either way the function
                    ' still returns False.
                    If Me.txtLoc_ID.Enabled = True Then
                        .txtLoc_ID.Focus()
                    End If

                    Exit Function
                ElseIf Len(Trim(.txtLoc_ID.Text)) <> 4 Then 'check for 4 characters code
                    ' Length is measured after Trim, so " AB12 " passes as four characters, while
                    ' "AB1" (3) or "AB123" (5) is rejected.
                    MsgBox("The " & lstrLocCaption & " should be of 4 characters", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    If Me.txtLoc_ID.Enabled = True Then
                        .txtLoc_ID.Focus()
                    End If
                    Exit Function
                End If

                ' Code for Location Name
                If Trim(.txtLoc_Name.Text) = "" Then
                    MsgBox("Enter " & lstrLocNameCaption & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    ' Only a blank or all-space name is rejected; there is no length or content
                    ' rule for the name.
                    txtLoc_Name.Focus()
                    Exit Function
                End If

                ' Code for Location Type
                If Trim(.cmbLocationType.Text) = "" Then
                    MsgBox("Select " & lstrLOC_TYPECaption & " type.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    .cmbLocationType.Focus()
                    Exit Function
                End If

                ' A type counts only if an item from the list is selected, so text typed into the
                ' combo that matches no selected item stops here even though the blank-text check
                ' above passed.
                If cmbLocationType.SelectedItem Is Nothing = True Then
                    MsgBox("Select a valid  Location type", MsgBoxStyle.Information, "Message")
                    Me.cmbLocationType.Focus()
                    Exit Function
                End If

                ' This second guard runs only when an item is selected and still rejects a
                ' SelectedIndex of -1 or empty text, mirroring the pattern used for State below.
                If cmbLocationType.SelectedItem Is Nothing = False Then
                    If (cmbLocationType.SelectedIndex = -1) Or (cmbLocationType.Text = "") Then
                        MsgBox("Select a valid " & lstrLOC_TYPECaption & " type", MsgBoxStyle.Information, "Message")
                        Me.cmbLocationType.Focus()
                        Exit Function
                    End If
                End If

                ' Code for Start Date
                If mblnAddFlag = True Then
                    ' The start date is required only when adding a new location (mblnAddFlag
                    ' True) and is skipped when editing. CStr of a Date is never empty, so in
                    ' practice it is the picker's Checked box that decides.
                    If Trim(CStr(DtpLOC_START_DT.Value)) = "" Or Not DtpLOC_START_DT.Checked Then
                        MsgBox("Enter " & lstrLOC_TYPECaption & " Start Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        DtpLOC_START_DT.Focus()
                        Exit Function
                    End If
                End If
                ' State follows the same two-step rule as location type: first an item must be
                ' selected, then the index and text are checked as well.
                If Me.cmbState.SelectedItem Is Nothing = True Then
                    MsgBox("Enter State", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 0
                    cmbState.Focus()
                    Exit Function
                End If

                If (cmbState.SelectedItem Is Nothing = False) Then

                    If (cmbState.SelectedIndex = -1) Or (cmbState.Text = "") Then
                        MsgBox("Select a valid State.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 0
                        cmbState.Focus()
                        Exit Function
                    End If
                End If
                ' The local tax, central tax and drug licence numbers are only required to be
                ' non-blank; their format is not checked here.
                If Trim(Me.txtLOC_LST.Text) = "" Then
                    MsgBox("Enter Local Sales Tax No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    txtLOC_LST.Focus()
                    Exit Function
                End If

                If Trim(Me.txtLOC_CST.Text) = "" Then
                    MsgBox("Enter Central Sales Tax No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    txtLOC_CST.Focus()
                    Exit Function
                End If

                If Trim(Me.txtLOC_DLN1.Text) = "" Then
                    MsgBox("Enter Drug License No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    txtLOC_DLN1.Focus()
                    Exit Function
                End If

                ' Pay-in slip numbers are optional, but when given, Val must read a non-zero
                ' number. Val reads leading digits and stops at the first other character, so
                ' "12A" gives 12 and passes, while "A12" or "0" gives 0 and is rejected.
                If Not Trim(Me.txtFromDepositNo.Text) = "" Then
                    If Val(Trim(Me.txtFromDepositNo.Text)) = 0 Then
                        MsgBox("Enter Valid From PayInSlip No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        txtFromDepositNo.Focus()
                        Exit Function
                    End If

                End If

                If Not Trim(Me.txtToDepositNo.Text) = "" Then
                    If Val(Trim(Me.txtToDepositNo.Text)) = 0 Then
                        MsgBox("Enter Valid To PayInSlip No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        txtToDepositNo.Focus()
                        Exit Function
                    End If

                End If
                If Not Trim(Me.txtFromDepositNo.Text) = "" Then
                    ' The upper limit is nine digits: "999999999" passes and "1000000000" is
                    ' rejected. Val reads past a decimal point, so "999999999.5" is also rejected.
                    If Val(Trim(Me.txtFromDepositNo.Text)) > 999999999 Then
                        MsgBox("Valid From PayInSlip No. is exceeding the limit. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        txtFromDepositNo.Focus()
                        Exit Function
                    End If

                End If

                If Not Trim(Me.txtToDepositNo.Text) = "" Then
                    If Val(Trim(Me.txtToDepositNo.Text)) > 999999999 Then
                        MsgBox("Valid To PayInSlip No. is exceeding the limit. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        txtToDepositNo.Focus()
                        Exit Function
                    End If

                End If
                ' Order is checked only when both ends are filled. From 500 and To 100 gives 100 <
                ' 500, so the message appears and focus goes to the From box; equal values such as
                ' 500 and 500 pass.
                If (Not Trim(Me.txtFromDepositNo.Text) = "") And (Not Trim(Me.txtToDepositNo.Text) = "") Then
                    If Val(Trim(Me.txtToDepositNo.Text)) < Val(Trim(Me.txtFromDepositNo.Text)) Then
                        MsgBox("From PayInSlip No. Should Not Be More than  To PayInSlip No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        txtFromDepositNo.Focus()
                        Exit Function
                    End If
                End If

                ' Loading and unloading rates are optional, because blank text reads as 0; only an
                ' upper bound of 1000000000000000 is applied.
                If Val(Trim(Me.txtLoadingRate.Text)) > 1000000000000000 Then
                    MsgBox("Valid Loading Rate is exceeding the limit. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    Me.txtLoadingRate.Focus()
                    Exit Function
                End If
                If Val(Trim(Me.txtUnloadingRate.Text)) > 1000000000000000 Then
                    MsgBox("Unloading Rate is exceeding the limit. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    Me.txtUnloadingRate.Focus()
                    Exit Function
                End If
                ' By this point the earlier type checks have already exited if no item was
                ' selected, so the slab checks always run when this line is reached.
                If cmbLocationType.SelectedItem Is Nothing = False Then
                    'Blank row removal
                    Dim lint65Row As Integer
                    Dim lint65Row1 As Integer
                    ' The loop runs from Count - 2 down to 0, leaving out the last grid row, which in an
                    ' editable DataGridView is the placeholder for new entries.
                    For lint65Row = (dgSlab.Rows.Count - 2) To 0 Step -1

                        If lint65Row >= 0 Then
                            ' A row whose From, To and Commission cells are all blank is removed
                            ' rather than reported. Trim turns a Nothing cell value into an empty
                            ' string, so never-edited cells count as blank.
                            If Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" And Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value) = "" And Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value) = "" Then
                                dgSlab.Rows.RemoveAt(lint65Row)
                                Continue For
                            End If
                        End If
                        ' To must not be below From when both are filled: From 100 and To 50 is
                        ' rejected, while From 100 and To 100 passes.
                        If Not Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" Then
                            If Not Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value) = "" Then
                                If Val(Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value)) < Val(Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value)) Then
                                    MsgBox("ToSlab Value should be Greater then FromSlab Value.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                    Me.tabLocDetails.SelectedIndex = 1
                                    ' CurrentCell is set only if the cell is visible, because a
                                    ' DataGridView throws when the current cell is set to a hidden
                                    ' cell.
                                    If dgSlab.Rows(lint65Row).Cells("To_Slab").Visible Then
                                        dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("To_Slab")
                                    End If
                                    Exit Function
                                End If
                            End If
                        End If
                        ' A row whose From and To both read as 0 is rejected, which covers pairs
                        ' such as "" and "0" or "0" and "abc".
                        If Val(Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value)) = 0 And Val(Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value)) = 0 Then
                            MsgBox("Enter Valid Slab Values.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            Me.tabLocDetails.SelectedIndex = 1
                            If dgSlab.Rows(lint65Row).Cells("From_Slab").Visible Then
                                dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("From_Slab")
                            End If
                            Exit Function
                        End If
                        If Val(Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value)) = 0 And Val(Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value)) = 0 Then
                            If Val(Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) > 0 Then
                                MsgBox("Commission Should not be greater then Slab Values.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                Me.tabLocDetails.SelectedIndex = 1
                                If dgSlab.Rows(lint65Row).Cells("Commission_Pc").Visible Then
                                    dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("Commission_Pc")
                                End If
                                Exit Function
                            End If
                        End If
                        ' A positive commission must not exceed 99.99: 99.99 passes and 100 is
                        ' rejected.
                        If Not Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value) = "" Then
                            If Val(Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) > 0 Then
                                If Val(Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) > 99.99 Then
                                    MsgBox("Commission Rate is Exceeding the Limit.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                    Me.tabLocDetails.SelectedIndex = 1
                                    If dgSlab.Rows(lint65Row).Cells("Commission_Pc").Visible Then
                                        dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("Commission_Pc")
                                    End If
                                    Exit Function
                                End If
                            End If
                        End If
                        ' A commission that is filled in but reads as 0, such as "0" or "x5", is
                        ' rejected; a blank commission passes this row-level check.
                        If Not Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value) = "" Then

                            If Val(Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) = 0 Then
                                MsgBox("Enter Valid Commission Rate.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                Me.tabLocDetails.SelectedIndex = 1
                                If dgSlab.Rows(lint65Row).Cells("Commission_Pc").Visible Then
                                    dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("Commission_Pc")
                                End If
                                Exit Function
                            End If
                        End If

                    Next

                    ' Each row that has all three cells filled is compared with every other row.
                    ' Two rows with the same From value, such as both starting at 100, are
                    ' reported as duplicates and focus goes to the first row's From cell.
                    If dgSlab.Rows.Count > 1 Then
                        For lint65Row = 0 To (dgSlab.Rows.Count - 2)
                            If Not Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value) = "" Then
                                For lint65Row1 = 0 To (dgSlab.Rows.Count - 2)
                                    If Not Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value) = "" Then
                                        If Not lint65Row = lint65Row1 Then
                                            If Val(Trim(dgSlab.Rows(lint65Row1).Cells("From_Slab").Value)) = Val(Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value)) Or Val(Trim(dgSlab.Rows(lint65Row1).Cells("To_Slab").Value) = Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value)) Or Val(Trim(dgSlab.Rows(lint65Row1).Cells("Commission_Pc").Value) = Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) Then
                                                MsgBox(" Duplicate Slab Entries.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                                Me.tabLocDetails.SelectedIndex = 1
                                                If dgSlab.Rows(lint65Row).Cells("From_Slab").Visible Then
                                                    dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("From_Slab")
                                                End If
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    'validation(lower)
                    If dgSlab.Rows.Count > 1 Then
                        ' Slabs must run in ascending order without overlap. For each filled row,
                        ' every later row with all three cells filled must start above this row's
                        ' To. With row 0 set to 100–500, a later row starting at 500 gives 500 <=
                        ' 500 and is rejected, while one starting at 501 passes.
                        For lint65Row = 0 To (dgSlab.Rows.Count - 2)
                            If Not Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row).Cells("From_Slab").Value) = "" Then
                                ' The inner loop reaches Count - 1 and so includes the placeholder
                                ' row, but that row's blank cells fail the completeness test on
                                ' the next line and it is ignored.
                                For lint65Row1 = 1 To (dgSlab.Rows.Count - 1)
                                    If Not Trim(dgSlab.Rows(lint65Row1).Cells("From_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row1).Cells("To_Slab").Value) = "" And Not Trim(dgSlab.Rows(lint65Row1).Cells("Commission_Pc").Value) = "" Then
                                        If lint65Row < lint65Row1 Then
                                            If Val(Trim(dgSlab.Rows(lint65Row1).Cells("From_Slab").Value)) <= Val(Trim(dgSlab.Rows(lint65Row).Cells("To_Slab").Value)) Or Val(Trim(dgSlab.Rows(lint65Row1).Cells("Commission_Pc").Value) = Trim(dgSlab.Rows(lint65Row).Cells("Commission_Pc").Value)) Then
                                                MsgBox(" Invalid Slab Entries.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                                Me.tabLocDetails.SelectedIndex = 1
                                                If dgSlab.Rows(lint65Row).Cells("From_Slab").Visible Then
                                                    dgSlab.CurrentCell = dgSlab.Rows(lint65Row).Cells("From_Slab")
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If


                End If
                ' The insurance number and the insurance value are both required; the value is
                ' then bounded below.
                If Trim(Me.txtInsuranceNo.Text) = "" Then
                    MsgBox("Enter Insurance No. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    txtInsuranceNo.Focus()
                    Exit Function
                End If
                If Trim(Me.txtInsValue.Text) = "" Then
                    MsgBox("Enter Insurance Value. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    txtInsValue.Focus()
                    Exit Function
                End If
                If Not Trim(Me.txtInsValue.Text) = "" Then
                    ' The same nine-digit ceiling as the pay-in slips applies: "1000000000" is
                    ' rejected.
                    If Val(Trim(Me.txtInsValue.Text)) > 999999999 Then
                        MsgBox("Valid Insurance Value is exceeding the limit. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Me.tabLocDetails.SelectedIndex = 1
                        Me.txtInsValue.Focus()
                        Exit Function
                    End If
                End If

                ' Both insurance pickers must be ticked; an unchecked picker still holds a Value,
                ' so the Checked flag is the only sign that a date was chosen.
                If Me.DtpInsDate.Checked = False Then
                    MsgBox("Enter Insurance Start Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    Me.DtpInsDate.Focus()
                    Exit Function
                End If
                If DtpValidUptoDate.Checked = False Then
                    MsgBox("Enter Insurance End Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    Me.DtpValidUptoDate.Focus()
                    Exit Function
                End If
                ' Full DateTime values are compared, including the time of day. A start of 10:00
                ' and an end of 09:00 on the same date is therefore rejected. This message uses
                ' the Critical icon, unlike the others.
                If DtpInsDate.Value > DtpValidUptoDate.Value Then
                    MsgBox("Insurance Start Date cannot be greater than Insurance End date", MsgBoxStyle.Critical, "Message")
                    Me.tabLocDetails.SelectedIndex = 1
                    Me.DtpInsDate.Focus()
                    FormValidation = False
                    Exit Function

                End If


                ' Uniqueness is checked only when adding and only after every local rule has
                ' passed; a False result from IsUniqueLocation reports the typed code as already
                ' existing and returns focus to the code box.
                If mblnAddFlag = True Then
                    If IsUniqueLocation() = False Then
                        MsgBox("Location Code " & .txtLoc_ID.Text & " already exists.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        .txtLoc_ID.Focus()
                        Exit Function
                    End If
                End If
            End With

            ' This line is reached only when no check above has exited early.
            FormValidation = True

        Catch ex As Exception
            If Not ex Is Nothing Then
                ' The form's type name is appended straight after the message with no separator,
                ' followed by a line break, a colon and the name of the method that threw.
                Throw New ApplicationException(ex.Message & TypeName(Me) & vbCrLf & ":" & ex.TargetSite.Name)
            End If
        End Try

    End Function

End Class

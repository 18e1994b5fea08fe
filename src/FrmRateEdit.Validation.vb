Imports VB = Microsoft.VisualBasic
Imports BusServices
Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. On failure it shows a
    ''' message, moves focus to the offending control where it can, and returns False. It returns
    ''' True only when every check passes. Any exception is rethrown as an ApplicationException
    ''' carrying the message, the form's type name and the failing method's name.
    ''' </summary>
    Public Function ValidateForm() As Boolean
        Dim intIndex, intRcvdIndex, IntCount As Integer
        Dim blnImportant, blnFound As Boolean
        Dim dsImportant As New DataSet
        Dim dsImpFlag As New DataSet
        Dim bsBatchTemp As New bsBatchMaster
        Dim objText As TextBox
        Dim strCaption As String
        Dim blnRetVal As Boolean
        Dim intItemCounter As Integer
        Dim i As Integer
        ' Number of rate-tier boxes walked in TextBoxArray, at indexes 1 to 9.
        Const cntmax = 9
        Dim DefaultRate As Double
        Try
            blnRetVal = False
            mintCancel = 1
            With Me
                ' A product whose col4 is "Y" lowers the minimum for every price to 0; any other
                ' product needs at least 1. Because each check below runs only when the value is
                ' nonzero, with a minimum of 1 an entry of 0.5 fails, while with 0 only negative
                ' entries fail.
                If IsNothing(.icmbprod_name.SelectedItem) Then
                    MsgBox("Select a Product.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    If .icmbprod_name.Enabled Then .icmbprod_name.Focus()
                    GoTo LblExit
                End If
                If .icmbprod_name.SelectedItem.col4 = "Y" Then
                    DefaultRate = 0
                Else
                    DefaultRate = 1
                End If
                ' Val returns 0 for blank or non-numeric text, so an empty field skips its check
                ' entirely. Val reads leading digits only, so "12.5abc" is treated as 12.5.
                If Val(Trim(.txtmrp.Text)) <> 0 Then
                    If Val(Trim(.txtmrp.Text)) < DefaultRate Then
                        MsgBox("MRP value entered is invalid.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txtmrp.Enabled Then .txtmrp.Focus()
                        GoTo LblExit
                    End If
                End If
                ' UED may not be negative. It is compared with MRP only when MRP is nonzero, so a
                ' blank MRP leaves UED without an upper bound.
                If Val(Trim(.txtued.Text)) <> 0 Then
                    If Val(Trim(.txtued.Text)) < 0 Then
                        MsgBox("UED value entered is invalid.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txtued.Enabled Then .txtued.Focus()
                        GoTo LblExit
                    End If
                    If Val(Trim(.txtmrp.Text)) <> 0 Then
                        If Val(Trim(.txtued.Text)) > Val(Trim(.txtmrp.Text)) Then
                            MsgBox("UED cannot be more than MRP value", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            If .txtued.Enabled Then .txtued.Focus()
                            GoTo LblExit
                        End If
                    End If
                End If

                ' Unlike UED, NSP is compared with MRP even when MRP is blank, and a blank MRP
                ' reads as 0. With MRP empty and NSP 5, 5 > 0 gives the "cannot be more than MRP"
                ' message.
                If Val(Trim(.txtnrp.Text)) <> 0 Then
                    If Val(Trim(.txtnrp.Text)) < DefaultRate Then
                        MsgBox("NSP value entered is invalid.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txtnrp.Enabled Then .txtnrp.Focus()
                        GoTo LblExit
                    ElseIf Val(Trim(.txtnrp.Text)) > Val(Trim(.txtmrp.Text)) Then
                        MsgBox("NSP cannot be more than MRP value", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txtnrp.Enabled Then .txtnrp.Focus()
                        GoTo LblExit
                    End If
                End If
                ' Supplier price follows the same pattern as NSP: a minimum of DefaultRate, and a
                ' comparison with MRP even when MRP is blank.
                If Val(Trim(.txttrf.Text)) <> 0 Then
                    If Val(Trim(.txttrf.Text)) < DefaultRate Then
                        MsgBox("Supp. Price value entered is invalid.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txttrf.Enabled Then .txttrf.Focus()
                        GoTo LblExit
                    ElseIf Val(Trim(.txttrf.Text)) > Val(Trim(.txtmrp.Text)) Then
                        MsgBox("Supp. Price cannot be more than MRP value", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        If .txttrf.Enabled Then .txttrf.Focus()
                        GoTo LblExit
                    End If
                End If
                ' intIndex advances in step with i, so the loop visits TextBoxArray(1) to
                ' TextBoxArray(9). A box is checked only if its Tag is non-empty and its value is
                ' nonzero. The message shows the entered text, not a field name; for example, "0.5
                ' value entered is invalid."
                intIndex = 1
                For i = 1 To cntmax
                    If .TextBoxArray(intIndex).Tag <> "" And Val(Trim(.TextBoxArray(intIndex).Text)) <> 0 Then
                        If Val(Trim(.TextBoxArray(intIndex).Text)) < DefaultRate Then
                            MsgBox(.TextBoxArray(intIndex).Text & " value entered is invalid.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            ' Focus is set directly here, without the Enabled test used for the
                            ' fixed price fields.
                            .TextBoxArray(intIndex).Focus()
                            GoTo LblExit
                        End If
                        ' Tier boxes are capped by MRP only when MRP is nonzero, which differs
                        ' from the NSP and supplier price checks above.
                        If Val(Trim(.txtmrp.Text)) <> 0 Then
                            If Val(Trim(.TextBoxArray(intIndex).Text)) > Val(Trim(.txtmrp.Text)) Then
                                MsgBox(.TextBoxArray(intIndex).Text & " Cannot Be More Than MRP value.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                .TextBoxArray(intIndex).Focus()
                                GoTo LblExit
                            End If
                        End If
                    End If
                    intIndex = intIndex + 1
                Next
                ' At least one checked item is required in the state list and again in the plant
                ' list. The scan does not stop at the first checked item; it only records that one
                ' was seen.
                blnFound = False
                For intIndex = 0 To .lstState.Items.Count - 1
                    If .lstState.Items.Item(intIndex).Checked Then blnFound = True
                Next
                If Not blnFound Then
                    MsgBox("Select atleast one State.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    .lstState.Focus()
                    GoTo LblExit
                End If
                blnFound = False
                For intIndex = 0 To .lvwLocation.Items.Count - 1
                    If .lvwLocation.Items.Item(intIndex).Checked Then blnFound = True
                Next
                If Not blnFound Then
                    MsgBox("Select atleast one Plant.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    .lvwLocation.Focus()
                    GoTo LblExit
                End If

                ' Date order is enforced only for products whose col4 is "Y", and only when both
                ' pickers are checked. Equal dates pass, because only a manufacturing date later
                ' than the expiry date fails.
                If .icmbprod_name.SelectedItem.col4 = "Y" Then
                    If .medmfg_date.Checked And .medexp_date.Checked Then
                        If CDate(Trim(.medmfg_date.Value)) > CDate(Trim(.medexp_date.Value)) Then
                            MsgBox(" Expiry Date should not be less than Mfg. date.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            If .medexp_date.Enabled And .medexp_date.Visible Then .medexp_date.Focus()
                            GoTo LblExit
                        End If
                    End If
                End If
            End With
            ' Reached only when no check has jumped to LblExit.
            mintCancel = 0
            blnRetVal = True
' Every failed check arrives here with blnRetVal still False.
LblExit:
            Return blnRetVal
        Catch ex As Exception
            ' TargetSite names the method in which the exception was raised, which may be a method
            ' called from here rather than ValidateForm itself.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Every price KeyPress handler passes the box's current text, the live numeric value of MRP, 2
    ''' and False to Numeric_n_Decimals. The MRP argument is read at each keystroke, so it is 0
    ''' while MRP is blank.
    ''' </summary>
    Private Sub txtued_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtued.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtued.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txttrf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttrf.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txttrf.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate1.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate1.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate2.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate2.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate3.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate3.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate4.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate4.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate5.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate5.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate6.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate6.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate7.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate7.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtrate8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate8.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtrate8.Text, Val(txtmrp.Text), 2, False)
    End Sub

    Private Sub txtnrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnrp.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtnrp.Text, Val(txtmrp.Text), 2, False)
    End Sub

    ''' <summary>
    ''' MRP passes the constant 9999999.99 in the position where the other fields pass MRP's value.
    ''' </summary>
    Private Sub txtmrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmrp.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtmrp.Text, 9999999.99, 2, False)
    End Sub

    ''' <summary>
    ''' For a product whose col4 is "Y" and a checked manufacturing date, this bounds the date
    ''' between a maximum derived from the login date and "01/1990". If the date is in range, it
    ''' fills the expiry date by adding col5 months. For example, col5 "24" sets the expiry two
    ''' years after the manufacturing date. Exceptions are shown in a message box rather than
    ''' rethrown.
    ''' </summary>
    Private Sub medmfg_date_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles medmfg_date.Validated
        Try
            If Not IsNothing(icmbprod_name.SelectedItem) Then
                If icmbprod_name.SelectedItem.col4 = "Y" Then
                    With Me
                        Dim gdateMaxDate As Date
                        ' Drops the first three characters of gStrLoginDate and implicitly
                        ' converts the rest to a Date. If that conversion fails, the Catch below
                        ' reports it.
                        gdateMaxDate = Mid(gStrLoginDate, 4, Len(Trim(gStrLoginDate)))
                        If .medmfg_date.Checked Then
                            ' On an out-of-range date, xMonth_LostFocus has already shown the
                            ' message, so this branch only returns focus to the picker.
                            If Not xMonth_LostFocus(.medmfg_date, gdateMaxDate, "01/1990") Then
                                If .medmfg_date.Enabled And .medmfg_date.Visible Then .medmfg_date.Focus()
                            Else
                                ' A blank col5 means no expiry date is filled in automatically.
                                If .icmbprod_name.SelectedItem.col5 <> "" Then
                                    If .medmfg_date.Text <> "" Then
                                        If Trim(.medmfg_date.Text) <> "__/____" Then
                                            ' Val(CStr(col5)) turns a non-numeric col5 into 0
                                            ' months, which makes the expiry equal to the
                                            ' manufacturing date.
                                            If IsDate(.medmfg_date.Text) Then medexp_date.Value = DateAdd(DateInterval.Month, Val(CStr(.icmbprod_name.SelectedItem.col5)), .medmfg_date.Value)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when CDate of xdate's Text is outside the range, and
    ''' True otherwise. The bounds are inclusive, because only strictly greater or strictly smaller
    ''' dates fail. xdate is typed Object, so its Text is read through late binding. The caller
    ''' passes a string minimum, which is converted implicitly to Date.
    ''' </summary>
    Function xMonth_LostFocus(ByVal xdate As Object, ByVal dtMaxDate As Date, ByVal dtMinDate As Date) As Boolean
        xMonth_LostFocus = False
        If Format(dtMaxDate, "DD/MM/YYYY") <> "30/12/1899" Then
            If CDate(xdate.Text) > dtMaxDate Then
                MsgBox("Entered Date Cannot Be Greater Than [" & dtMaxDate & "]", MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
        End If
        ' The minimum check runs only after the maximum check has passed, so at most one message
        ' is shown per call.
        If Format(dtMinDate, "DD/MM/YYYY") <> "30/12/1899" Then
            If CDate(xdate.Text) < dtMinDate Then
                MsgBox("Entered Date Cannot Be Less Than [" & dtMinDate & "]", MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
        End If
        xMonth_LostFocus = True
    End Function

End Class

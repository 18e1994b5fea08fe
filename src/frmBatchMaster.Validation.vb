Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmBatchMaster
       Inherits System.Windows.Forms.Form

#Region "Form Validate"
       ''' <summary>
       ''' Runs the checks in a fixed order and stops at the first failure with a message and focus
       ''' on the offending control, so the user fixes one field at a time. Every early exit leaves
       ''' the result False and mintCancel at 1; only reaching the end sets True and 0. Any runtime
       ''' error is rethrown as an ApplicationException carrying the form's type name and the
       ''' failing method's name.
       ''' </summary>
       Public Function ValidateForm() As Boolean
           Dim xValid As Boolean
           Dim cProduct As Boolean
           Dim dmrp As Double
           Dim rs As New DataSet
           Dim m_rshospt As New DataSet
           Dim i As Integer
           Dim j As Integer
           Dim k As Integer
           Dim m As Integer
           Dim n As Integer
           Dim o As New BusServices.bsBatchMaster
           Dim obj As TextBox
           Dim xStr As String
           Try
               ValidateForm = False
               ' Assumed failed until every check passes, so a caller reading mintCancel after an
               ' early exit sees 1.
               mintCancel = 1
               With Me
                   If Trim(.txtbatch_id.Text) = "" Then
                       MsgBox("Enter Batch ID.", MsgBoxStyle.Information, "Message")
                       .txtbatch_id.Focus()
                       ' Exit Try jumps past the success lines at the end of the Try block, which
                       ' keeps the False result.
                       Exit Try
                   End If
                   If Trim(.txtbatch_id.Text) = "" Then
                       MsgBox("Enter Batch ID.", MsgBoxStyle.Information, "Message")
                       If .txtbatch_id.Enabled Then .txtbatch_id.Focus()
                       Exit Try
                   End If
                   ' dmrp is the smallest amount accepted for MRP, NRP, supplier price and the
                   ' tagged rate boxes: 0 when the selected product's col4 is "Y", otherwise 1.
                   ' For example, an MRP of 0.5 passes when col4 is "Y" but is rejected when it
                   ' is not.
                   If .icmbprod_name.SelectedItem Is Nothing Then
                       MsgBox("Select Product.", MsgBoxStyle.Information, "Message")
                       If .icmbprod_name.Enabled Then .icmbprod_name.Focus()
                       Exit Try
                   End If
                   If .icmbprod_name.SelectedItem.col4 = "Y" Then
                       dmrp = 0
                   Else
                       dmrp = 1
                   End If

                   ' Val of blank text is 0, so when dmrp is 1 a blank MRP is already rejected
                   ' here; the blank check below is reached for it only when dmrp is 0.
                   If Val(Trim(.txtmrp.Text)) < dmrp Then
                       MsgBox("MRP value entered is invalid.", MsgBoxStyle.Information, "Message")
                       If .txtmrp.Enabled Then .txtmrp.Focus()
                       Exit Try
                   End If

                   If Trim(txtmrp.Text) = "" Then
                       MsgBox("MRP Value Should Not Be Blank .", MsgBoxStyle.Information, "Message")
                       If .txtmrp.Enabled Then .txtmrp.Focus()
                       Exit Try
                   End If
                   If Trim(txtnrp.Text) = "" Then
                       MsgBox("NRP Value Should Not Be Blank .", MsgBoxStyle.Information, "Message")
                       If .txtnrp.Enabled Then .txtnrp.Focus()
                       Exit Try
                   End If
                   If Trim(txttrf.Text) = "" Then
                       MsgBox("Supp. Price Should Not Be Blank .", MsgBoxStyle.Information, "Message")
                       If .txttrf.Enabled Then .txttrf.Focus()
                       Exit Try
                   End If

                   'check for non blank items
                   For i = 1 To 9
                       If TextBoxArray(i).Tag <> "" Then
                           If Trim(TextBoxArray(i).Text) = "" Then
                               MsgBox(LabelArray(i).Text & " Should Not Be Blank.", MsgBoxStyle.Information, "Message")
                               TextBoxArray(i).Focus()
                               Exit Try
                           End If
                       End If
                   Next

                   ' Unlike the minimum check above, this applies whatever col4 holds. So even
                   ' when dmrp is 0, MRP, NRP and supplier price must end up non-zero.
                   If Val(Trim(txtmrp.Text)) = 0 Then
                       MsgBox("MRP Value Should Not Be Zero .", MsgBoxStyle.Information, "Message")
                       If .txtmrp.Enabled Then .txtmrp.Focus()
                       Exit Try
                   End If
                   If Val(Trim(txtnrp.Text)) = 0 Then
                       MsgBox("NRP Value Should Not Be Zero .", MsgBoxStyle.Information, "Message")
                       If .txtnrp.Enabled Then .txtnrp.Focus()
                       Exit Try
                   End If
                   If Val(Trim(txttrf.Text)) = 0 Then
                       MsgBox("Supp. Price Should Not Be Zero .", MsgBoxStyle.Information, "Message")
                       If .txttrf.Enabled Then .txttrf.Focus()
                       Exit Try
                   End If


                   For i = 1 To 9
                       If TextBoxArray(i).Tag <> "" Then
                           If Val(Trim(TextBoxArray(i).Text)) = 0 Then
                               MsgBox(LabelArray(i).Text & " Should Not Be Zero.", MsgBoxStyle.Information, "Message")
                               TextBoxArray(i).Focus()
                               Exit Try
                           End If
                       End If
                   Next
                   ' A blank or zero UED skips both of its checks. Otherwise UED must lie between
                   ' 0 and MRP; for example, 120 against an MRP of 100 is rejected.
                   If Val(Trim(.txtued.Text)) <> 0 Then
                       If Val(Trim(.txtued.Text)) < 0 Then
                           MsgBox("UED value entered is invalid.", MsgBoxStyle.Information, "Message")
                           If .txtued.Enabled Then .txtued.Focus()
                           Exit Try
                       End If
                       If Val(Trim(.txtued.Text)) > Val(Trim(.txtmrp.Text)) Then
                           MsgBox("UED cannot be more than MRP value", MsgBoxStyle.Information, "Message")
                           If .txtued.Enabled Then .txtued.Focus()
                           Exit Try
                       End If
                   End If

                   If Val(Trim(.txtnrp.Text)) < dmrp Then
                       MsgBox("NSP value entered is invalid.", MsgBoxStyle.Information, "Message")
                       If .txtnrp.Enabled Then .txtnrp.Focus()
                       Exit Try
                   End If
                   ' Prices are compared as numbers through Val, not as text, so "90" against an
                   ' MRP of "100" passes. A value equal to MRP is allowed.
                   If Val(Trim(.txtnrp.Text)) > Val(Trim(.txtmrp.Text)) Then
                       MsgBox("NSP cannot be more than MRP value", MsgBoxStyle.Information, "Message")
                       If .txtnrp.Enabled Then .txtnrp.Focus()
                       Exit Try
                   End If

                   If Val(Trim(.txttrf.Text)) < dmrp Then
                       MsgBox("Supp. Price value entered is invalid.", MsgBoxStyle.Information, "Message")
                       If .txttrf.Enabled Then .txttrf.Focus()
                       Exit Try
                   End If
                   If Val(Trim(.txttrf.Text)) > Val(Trim(.txtmrp.Text)) Then
                       MsgBox("Supp. Price cannot be more than MRP value", MsgBoxStyle.Information, "Message")
                       If .txttrf.Enabled Then .txttrf.Focus()
                       Exit Try
                   End If


                   ' Each tagged rate box must lie between dmrp and MRP inclusive, the same range
                   ' NRP and supplier price were held to above.
                   For i = 1 To 9
                       If TextBoxArray(i).Tag <> "" Then
                           If Val(Trim(TextBoxArray(i).Text)) < dmrp Then
                               MsgBox(LabelArray(i).Text & " value entered is invalid.", MsgBoxStyle.Information, "Message")
                               TextBoxArray(i).Focus()
                               Exit Try
                           End If
                           If Val(Trim(TextBoxArray(i).Text)) > Val(Trim(.txtmrp.Text)) Then
                               MsgBox(LabelArray(i).Text & " Cannot Be More Than MRP value.", MsgBoxStyle.Information, "Message")
                               TextBoxArray(i).Focus()
                               Exit Try
                           End If
                       End If
                   Next
                   cProduct = False
                   ' The loop does not stop at the first hit; any one checked state is enough to
                   ' pass.
                   For i = 0 To .lstState.Items.Count - 1
                       If .lstState.Items(i).Checked Then
                           cProduct = True
                       End If
                   Next
                   If cProduct = False Then
                       MsgBox("Select atleast one State.", MsgBoxStyle.Information, "Message")
                       .lstState.Focus()
                       Exit Try
                   End If
                   cProduct = False
                   For i = 0 To .lvwLocation.Items.Count - 1
                       If .lvwLocation.Items(i).Checked Then
                           cProduct = True
                       End If
                   Next
                   If cProduct = False Then
                       MsgBox("Select atleast one Plant.", MsgBoxStyle.Information, "Message")
                       .lvwLocation.Focus()
                       Exit Try
                   End If
                   ' Manufacturing and expiry dates are required only when the product's col4 is
                   ' "Y"; otherwise both pickers are ignored. For such products both picker check
                   ' boxes must be ticked.
                   If .icmbprod_name.SelectedItem.col4 = "Y" Then
                       If Not .medmfg_date.Checked Then
                           MsgBox("Manufacturing Date Not Selected.", MsgBoxStyle.Information, "Message")
                           .medmfg_date.Focus()
                           Exit Try
                       ElseIf Not .medexp_date.Checked Then
                           MsgBox("Expiry Date Not Selected.", MsgBoxStyle.Information, "Message")
                           .medexp_date.Focus()
                           Exit Try
                       ElseIf CDate(Trim(.medmfg_date.Value)) > CDate(Trim(.medexp_date.Value)) Then
                           MsgBox(" Expiry Date should not be less than Mfg. date.", MsgBoxStyle.Information, "Message")
                           If .medexp_date.Enabled And .medexp_date.Visible Then .medexp_date.Focus()
                           Exit Try
                       End If
                   End If
               End With
               mintCancel = 0
               ValidateForm = True
               m_rshospt = Nothing
           Catch ex As Exception
               m_rshospt = Nothing
               ' ex.TargetSite can be Nothing for some exceptions, in which case building this
               ' message itself throws.
               Throw New ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
           End Try
       End Function
#End Region
#Region "text KeyPress"
       ''' <summary>
       ''' Every price box hands the current MRP value to Numeric_n_Decimals, read at the moment of
       ''' the keystroke. A blank MRP therefore passes 0 for txtued, txttrf, txtnrp and all the
       ''' rate boxes.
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
       Private Sub txtmrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmrp.KeyPress
           ' MRP cannot pass itself as that argument, so it supplies the fixed 9999999.99
           ' instead.
           Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtmrp.Text, 9999999.99, 2, False)
       End Sub
#End Region
#Region "Date Validation"
       ''' <summary>
       ''' Runs after the manufacturing picker passes validation, and only for products whose col4
       ''' is "Y". It first bounds the picked date, then derives the expiry date from col5. If the
       ''' bounds check fails, focus goes back to the picker and the expiry date is left unchanged.
       ''' </summary>
       Private Sub medmfg_date_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles medmfg_date.Validated
           Dim m_dDefault As Date
           Dim strmsg As String
           Try
               ' Mono validates every control when the form closes: no product picked is passed over.
               If Not icmbprod_name.SelectedItem Is Nothing AndAlso icmbprod_name.SelectedItem.col4 = "Y" Then
                   ' Mid from position 4 drops the first three characters of gStrLoginDate. With
                   ' a dd/MM/yyyy login string only the month and year remain, so CDate yields
                   ' the first day of that month, which becomes the upper bound.
                   m_dDefault = CDate(Mid(gStrLoginDate, 4, Len(Trim(gStrLoginDate))))
                   ' The lower bound is likewise a month/year string parsed by CDate, so both
                   ' bounds fall on the first day of a month.
                   If Me.xMonth_LostFocus(medmfg_date, m_dDefault, CDate("01/1990")) = False Then
                       If Me.medmfg_date.Enabled And Me.medmfg_date.Visible Then Me.medmfg_date.Focus()
                       Exit Sub
                   End If
                   If icmbprod_name.SelectedItem.col5 <> "" Then
                       If medmfg_date.Text <> "" Then
                           ' The checks for empty text, the all-underscore mask pattern and
                           ' IsDate keep an unfilled or unparsable picker text from reaching the
                           ' date arithmetic.
                           If Trim(medmfg_date.Text) <> "__/____" Then
                               If IsDate(medmfg_date.Text) Then
                                   ' col5 is read as a month count, and one less than it is added
                                   ' to the manufacturing date. For example, a col5 of 12 adds 11
                                   ' months, so a manufacturing month of 1 gives an expiry month
                                   ' of 12 in the same year. Mid(..., 4) then drops the day part
                                   ' of the resulting text, so expiry falls on the first of that
                                   ' month.
                                   medexp_date.Value = CDate(Mid(DateAdd(DateInterval.Month, Val(CStr(icmbprod_name.SelectedItem.col5)) - 1, medmfg_date.Value), 4))
                               End If
                           End If
                       End If
                   End If
               End If
           Catch ex As Exception
               Throw New ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
           End Try
       End Sub
       ''' <summary>
       ''' Checks a date control against an upper and a lower bound and returns False after showing
       ''' a message on the first bound broken. xdate is taken as Object and its value and Text
       ''' members are reached late-bound, which Option Strict Off permits. Any control exposing
       ''' both members can be passed, and one that lacks them fails at run time.
       ''' </summary>
       Public Function xMonth_LostFocus(ByVal xdate As Object, ByVal dtMaxDate As Date, ByVal dtMinDate As Date) As Boolean
           xMonth_LostFocus = False
           ' A bound whose formatted text matches this literal is skipped, so each limit can be
           ' switched off on its own.
           If Format(dtMaxDate, "DD/MM/YYYY") <> "30/12/1899" Then
               ' The upper bound is compared against the control's Value, while the lower bound
               ' below is compared against its parsed Text.
               If CDate(xdate.value) > dtMaxDate Then
                   MsgBox("Entered Date Cannot Be Greater Than [" & dtMaxDate & "]", MsgBoxStyle.Critical, "Message")
                   Exit Function
               End If
           End If
           If Format(dtMinDate, "DD/MM/YYYY") <> "30/12/1899" Then
               If CDate(xdate.Text) < dtMinDate Then
                   MsgBox("Entered Date Cannot Be Less Than [" & dtMinDate & "]", MsgBoxStyle.Critical, "Message")
                   Exit Function
               End If
           End If
           ' Reached only when neither bound was broken; both messages exit with the False result
           ' set at the start.
           xMonth_LostFocus = True
       End Function
#End Region
   End Class

Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
#End Region

   
#Region "Cmb selection events"


    ''' <summary>
    ''' Does nothing unless a customer item is selected, so clearing the customer leaves the invoice
    ''' list and grid as they were.
    ''' </summary>
    Private Sub cmbCustomer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomer.Validated
        'Purpose : When customer is changed, Document no has to be filled up


        Dim strColumns(1) As String
        Dim strInvocie As DataSet
        Dim Util As New Utilities.Utilities

        strInvocie = New DataSet

        Try
            If cmbCustomer.SelectedItem IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor

                ' Shrinking the grid to one row and then growing it to two discards rows entered
                ' for the previous customer and leaves one blank row to fill.
                flxCNDN.Rows = 1
                flxCNDN.Rows = 2

                ' The col3 value of the selected customer item is what gets passed as the customer
                ' id.
                strInvocie = GetInvoiceDst(cmbCustomer.SelectedItem.col3)
                ' A Nothing dataset changes neither the invoice combo nor the label colour.
                If Not strInvocie Is Nothing Then
                    If strInvocie.Tables("Invoice").Rows.Count > 0 Then

                        strColumns(0) = "DOC_NO"
                        strColumns(1) = "DOC_ID"

                        Util.Fill_IBISCombo(cmbInvoice, strInvocie.Tables("Invoice"), strColumns)
                        lblInvocie.ForeColor = Color.Black
                    Else
                        ' Both the text and the items are cleared so that no invoice of the
                        ' previous customer stays selectable.
                        cmbInvoice.Text = ""
                        cmbInvoice.Items.Clear()
                        'If no inovice is fetched for the customer selected
                        lblInvocie.ForeColor = Color.Red

                    End If
                End If
            End If
            ' The cursor is restored on both paths, and errors are only displayed, not rethrown,
            ' so the form stays usable after a failed load.
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


        strInvocie = Nothing
        Util = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' There is no Try here, so a failure in GetDoctors or an empty table collection goes to
    ''' whoever calls this method.
    ''' </summary>
    Private Sub FillDoctors()
        'Purpose:to get the DOctors from opening stocks
        Dim objBonusMaster As New BusServices.WsBonusMaster.WsBonusMaster
        Dim dstDoctor As New DataSet
        dstDoctor = objBonusMaster.GetDoctors(gStrLocCode, gStrCompCode)
        If dstDoctor.Tables(0).Rows.Count > 0 Then
            CmbDoctors.DataSource = dstDoctor.Tables("DoctorInfo")
            CmbDoctors.ValueMember = "ACC_ID"
            CmbDoctors.DisplayMember = "ACC_NAME"
            ' Set after binding because binding a data source selects the first row; -1 leaves no
            ' doctor chosen.
            CmbDoctors.SelectedIndex = -1

        End If
    End Sub
    'GET the invoice dates based on the combination of customer,Location,LOB,Company and yearend
    Public Function GetInvoiceDst(ByVal strCustId As String) As DataSet
        ' The invoices come from OpenData, filtered by the global location, LOB, company and LOB
        ' year plus the given customer id.
        Try
            Dim objCDRe As New BusServices.bsCDMiscelleanous

            GetInvoiceDst = objCDRe.OpenData(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, strCustId)

            objCDRe = Nothing

        Catch ex As Exception
            ' The rethrown message carries the original text, this form's type name and the name
            ' of the method that threw, and cmbCustomer_Validated shows it.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Errors from ClearForm are shown in a message box instead of leaving the handler.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearForm()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FrmCRDE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress


        ' A Ctrl+letter press arrives as an ASCII control character, so Ctrl+A gives 1, Ctrl+S 19,
        ' Ctrl+F 6 and Ctrl+R 18.
        If Asc(e.KeyChar) = 1 Then    'To Add

            ' Add, save and find only run while their button is visible, so a hidden button cannot
            ' be reached from the keyboard either.
            If cmdAdd.Visible = True Then cmdAdd_Click(sender, e)

        ElseIf Asc(e.KeyChar) = 19 Then    'To save

            If CmdSave.Visible = True Then CmdSave_Click(sender, e)

        ElseIf Asc(e.KeyChar) = 6 Then    'To find

            If cmdFind.Visible = True Then cmdFind_Click(sender, e)

        ElseIf Asc(e.KeyChar) = 18 Then   'To Cancel/Close

            ' Unlike the other shortcuts, cancel does not depend on any button's visibility.
            CmdCancel_Click(sender, e)

        End If

    End Sub
#Region "Validation Functions "
    Function ValidateGridData() As Boolean
        Try
            ' Set first so that every early Exit Function reports failure; True is reached only
            ' when the whole selected branch passes.
            ValidateGridData = False
            Select Case gstrCDReasonType
                Case "C000002", "D000002", "C000017" : 'BILLING,wrONgPurchase/Runner and schemes
                    ' C000017 checks the customer in place of the product and price.
                    If gstrCDReasonType <> "C000017" Then
                        If ValidateControlData(cmbRga, False, "Product") = False Then Exit Function
                        ' Val gives 0 for empty or non-numeric text, so "abc" is rejected as an
                        ' invalid price just like "0".
                        If Val(txtAmount.Text) = 0 Then MsgBox("Invalid Price", MsgBoxStyle.Information, "Message") : Exit Function
                        If gblnSchemeDiscCustomerwise = False Then
                            If cmbRga.SelectedItem Is Nothing And cmbRga.Visible = True Then
                                MsgBox("Select product ", MsgBoxStyle.Information, "Message") : Exit Function
                            End If
                        End If
                    Else
                        If ValidateControlData(cmbCustomer, False, "Customer") = False Then Exit Function
                    End If
                    ' After both date helpers return True, the range check applies only when both
                    ' pickers are checked; a From date one day after the To date is rejected,
                    ' while equal dates pass.
                    If ValidatingFromDate() = False Then Exit Function
                    If ValidatingToDate() = False Then Exit Function
                    If dtpFromDate.Checked = True And dtpRgaRefDate.Checked = True Then
                        If dtpFromDate.Value > dtpRgaRefDate.Value Then
                            MsgBox(" From Date cannot be greater than To Date. ", MsgBoxStyle.Information, "Message") : Exit Function
                        End If
                    End If

                Case "C000003", "D000003", "C000005"
                    'returns,wrongproduct,sample:Nothinh extra

                    If ValidateControlData(cmbRga, False, "Product") = False Then Exit Function 'Brands Name
                    ' Here isZeroOK is True, which makes ValidateControlData also reject a zero
                    ' price unless the reason is C000003.
                    If ValidateControlData(txtAmount, True, "Price") = False Then Exit Function 'Price
                    If gstrCDReasonType = "C000005" Then 'SAmple
                        If cmbCustomer.SelectedItem IsNot Nothing Then
                            ' For sample notes, a customer whose col3 is "03" is refused before
                            ' any product check.
                            If cmbCustomer.SelectedItem.col3 = "03" Then
                                MessageBox.Show("Cannot raise Credit Note for Institution Customer : " & cmbCustomer.SelectedItem.col1, "Message")
                                Exit Function
                            End If
                        End If
                        If gblnSchemeDiscCustomerwise = False Then
                            If cmbRga.SelectedItem Is Nothing And cmbRga.Visible = True Then
                                MsgBox("Select product ", MsgBoxStyle.Information, "Message") : Exit Function
                            End If
                        End If
                    Else
                        If ValidateControlData(txtAmount, True, "Sales Tax Amount") = False Then Exit Function
                        If cmbRga.SelectedItem Is Nothing And cmbRga.Visible = True Then
                            MsgBox("Select product ", MsgBoxStyle.Information, "Message") : Exit Function
                        End If

                    End If

                    If ValidatingFromDate() = False Then Exit Function
                    If ValidatingToDate() = False Then Exit Function
                    If dtpFromDate.Checked = True And dtpRgaRefDate.Checked = True Then
                        If dtpFromDate.Value > dtpRgaRefDate.Value Then
                            MsgBox(" From Date cannot be greater than To Date. ", MsgBoxStyle.Information, "Message") : Exit Function
                        End If
                    End If

                ' D000004 needs no product or amount, only that both the From and the RGA date
                ' pickers are checked.
                Case "D000004"

                    ' Or makes either unchecked picker enough to fail.
                    If dtpFromDate.Checked = False Or dtpRgadate.Checked = False Then
                        MsgBox("From or To Date is not selected", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

            End Select

            ValidateGridData = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    Public Function ValidatingDate() As Boolean

        Dim objBsProductMaster As New BusServices.bsCDMiscelleanous
        Dim strError As String
        ValidatingDate = False


        Try

            ' The earliest allowed From date is the login date one year earlier; for example, a
            ' login date on the 15th of the 6th month gives the 15th of the 6th month of the year
            ' before, and a login date of 29 February rolls over to 1 March because DateSerial
            ' carries the extra day into the next month.
            If dtpFromDate.Value < DateSerial(Year(gStrLoginDate) - 1, Month(gStrLoginDate), gStrLoginDate.Day) Then

                MsgBox("Entered Date cannot be Less than " & DateSerial(Year(gStrLoginDate) - 1, Month(gStrLoginDate), gStrLoginDate.Day), MsgBoxStyle.Critical, "Message")
                Exit Function
            End If


            ' The server-side date rule is applied only when the RGA date picker is checked; any
            ' non-empty text it returns is taken as the error to show.
            If dtpRgadate.Checked = True Then
                strError = objBsProductMaster.validateDate(dtpRgadate, gStrCompCode, gStrLOBYear, gStrLoginDate)
                If Not strError = "" Then
                    MsgBox(strError, MsgBoxStyle.Critical, "Message")
                    Exit Function
                End If
            End If

            ValidatingDate = True


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Returns False after showing "Invalid" with strMess and moving focus to the control; blank
    ''' text always fails, and when isZeroOK is True the text is also compared with zero.
    ''' </summary>
    Public Function ValidateControlData(ByVal adjControl As Windows.Forms.Control, ByVal isZeroOK As Boolean, Optional ByVal strMess As String = "") As Boolean
        ValidateControlData = False

        Try
            ' The control is matched by its Name string, so only a control named exactly "cmbRga"
            ' gets this bypass, and only for reason C000005 with the customer-wise flag set.
            If gblnSchemeDiscCustomerwise = True Then
                If gstrCDReasonType = "C000005" Then
                    If adjControl.Name = "cmbRga" Then
                        ValidateControlData = True
                        Exit Function
                    End If
                End If
            End If

            If adjControl.Text.Trim = "" Then
                MsgBox(" Invalid " & strMess & ". ", MsgBoxStyle.Information, "Message")
                adjControl.Focus()
                Exit Function
            ElseIf isZeroOK = True Then
                If Trim(adjControl.Text) <> "" Then
                    'Amount cannot be 0 unless the credit reason is C000003
                    If Not IsNumeric(Trim(adjControl.Text)) OrElse (CDbl(Trim(adjControl.Text)) = 0 And gstrCDReasonType <> "C000003") Then
                        MsgBox(" Invalid " & strMess & ". ", MsgBoxStyle.Information, "Message")
                        adjControl.Focus()
                        Exit Function
                    End If
                End If
            End If

            ValidateControlData = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function


#End Region
End Class

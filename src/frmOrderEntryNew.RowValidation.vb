Option Strict Off
Option Explicit On

Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the product count label after each row is left. The local DataTable is never used
    ''' for the count.
    ''' </summary>
    Private Sub dgrdOrder_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrder.RowValidated
        Dim dt As New DataTable

        Try
            If dgrdOrder.DataSource Is Nothing Then
                lblNoOfProducts.Text = ""
            Else
                ' While saving is allowed, the grid count is reduced by one for its trailing
                ' new-row line, if the grid shows one. For example, 5 products plus the new row
                ' give RowCount 6 and the label shows 5. Otherwise the count comes from the bound
                ' table's rows.
                If CmdSave.Enabled = True Then
                    lblNoOfProducts.Text = "No Of Products : " & dgrdOrder.RowCount - 1
                Else
                    lblNoOfProducts.Text = "No Of Products : " & CType(dgrdOrder.DataSource, DataTable).Rows.Count
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        dt = Nothing
    End Sub


    ''' <summary>
    ''' Runs the line checks in a fixed order. The first failure shows a message, moves the current
    ''' cell to the column at fault and sets e.Cancel so the user stays on the row. It reads
    ''' CurrentRow rather than e.RowIndex.
    ''' </summary>
    Private Sub dgrdOrder_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgrdOrder.RowValidating
        Dim intRow As Integer

        If dgrdOrder.CurrentRow Is Nothing Then
        Else
            ' Rows are only checked while saving is enabled, and rows with no PROD_ID are let
            ' through unchecked.
            If Not CmdSave.Enabled Then
                Exit Sub
            End If
            If IsDBNull(dgrdOrder.CurrentRow.Cells("PROD_ID").Value) Then
                Exit Sub
            End If
            If dgrdOrder.CurrentRow.Cells("PROD_ID").Value Is Nothing Then
                Exit Sub
            End If
            Try
                With dgrdOrder.CurrentRow
                    Debug.Print("13")
                    If IsDBNull(.Cells("PROD_ID").Value) Then
                        Exit Sub
                    End If
                    If .Cells("PROD_ID").Value Is Nothing Then
                        Exit Sub
                    End If
                    Debug.Print("14")
                    If mstrDocType = "SOIN" Then
                        Debug.Print("15")
                        ' The LOB_ID value is concatenated into the filter text. A count of zero
                        ' means the customer has no active row for that division.
                        mdtCustDetails.DefaultView.RowFilter = " LOB_ID = '" & .Cells("LOB_ID").Value & "' and IsActive = 'Y'"
                        If gblnValidateCustActiveForProdDivision And mdtCustDetails.DefaultView.Count = 0 Then
                            Debug.Print("16")
                            MsgBox("Customer Not Active In Division " & .Cells("LOB_NAME").Value)
                            dgrdOrder.CurrentCell = .Cells("PROD_NAME")
                            Debug.Print("17")
                            e.Cancel = True
                            Exit Sub
                        End If
                        Debug.Print("18")
                        ' The same division filter, now counting rows whose MKTH_ANAL_ID is set,
                        ' that is, the customer has a territory in this division.
                        mdtCustDetails.DefaultView.RowFilter = " LOB_ID = '" & .Cells("LOB_ID").Value & "' and NOT(MKTH_ANAL_ID IS NULL)"
                        If gblnTerritoryMandatoryForProdDivision And mdtCustDetails.DefaultView.Count = 0 Then
                            Debug.Print("19")
                            MsgBox("Customer Territory Not Mapped In Division:- " & .Cells("LOB_NAME").Value)
                            dgrdOrder.CurrentCell = .Cells("PROD_NAME")
                            Debug.Print("20")
                            e.Cancel = True
                            Exit Sub
                        End If
                        ' A DBNull rate and a zero rate are both rejected. The editable setting
                        ' decides whether the user is sent to RATE to type a price or back to
                        ' PROD_NAME to change the product.
                        If gstrISSpPriceMandatory And chkSpecialPrice.Checked Then
                            Debug.Print("21")
                            If IsDBNull(.Cells("RATE").Value) Then
                                Debug.Print("22")
                                If UCase(gstrISSpPriceEditable) = "TRUE" Then
                                    MsgBox("Please Specify special price")
                                    dgrdOrder.CurrentCell = .Cells("RATE")
                                Else
                                    MsgBox("Special Price Not Available for this product")
                                    dgrdOrder.CurrentCell = .Cells("PROD_NAME")
                                End If
                                Debug.Print("23")
                                e.Cancel = True
                                Exit Sub
                            End If
                            If .Cells("RATE").Value = 0 Then
                                Debug.Print("24")
                                If UCase(gstrISSpPriceEditable) = "TRUE" Then
                                    MsgBox("Please Specify special price")
                                    dgrdOrder.CurrentCell = .Cells("RATE")
                                Else
                                    MsgBox("Special Price Not Available")
                                    dgrdOrder.CurrentCell = .Cells("PROD_NAME")
                                End If
                                e.Cancel = True
                                Debug.Print("25")
                                Exit Sub
                            End If
                            Debug.Print("26")
                        End If
                    ElseIf mstrDocType = "SOST" Then
                        ' For SOST documents only gstrSpecialPriceforStn and the checkbox matter,
                        ' and the user is always sent to RATE.
                        If UCase(gstrSpecialPriceforStn) = "TRUE" And chkSpecialPrice.Checked Then
                            If IsDBNull(.Cells("RATE").Value) Then
                                MsgBox("Please Specify special price")
                                dgrdOrder.CurrentCell = .Cells("RATE")
                                e.Cancel = True
                                Exit Sub
                            End If
                            If .Cells("RATE").Value = 0 Then
                                MsgBox("Please Specify special price")
                                dgrdOrder.CurrentCell = .Cells("RATE")
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                    Debug.Print("27")
                    ' Both quantity checks run only when both cells hold values. With QTY 10,
                    ' FREE_QTY 10 fails the first check unless 100 percent is allowed, and
                    ' FREE_QTY 11 always fails the second.
                    If Not IsDBNull(.Cells("FREE_QTY").Value) And Not IsDBNull(.Cells("QTY").Value) Then
                        If Not UCase(gstrAllowhundredPercentInFreeQty) = "TRUE" Then
                            If .Cells("FREE_QTY").Value >= .Cells("QTY").Value Then
                                Debug.Print("28")
                                MsgBox("Free QTY should be les than QTY")
                                dgrdOrder.CurrentCell = .Cells("FREE_QTY")
                                e.Cancel = True
                                Debug.Print("29")
                                Exit Sub
                            End If
                        End If
                        If .Cells("FREE_QTY").Value > .Cells("QTY").Value Then
                            Debug.Print("30")
                            MsgBox("Free QTY cannot Exceed QTY")
                            dgrdOrder.CurrentCell = .Cells("FREE_QTY")
                            e.Cancel = True
                            Debug.Print("31")
                            Exit Sub
                        End If
                    End If
                    Debug.Print("32")
                    ' Delivery date may not fall before the document date in DtpOrderDate.
                    If Not IsDBNull(.Cells("DEL_DATE").Value) Then
                        Debug.Print("33")
                        If .Cells("DEL_DATE").Value < DtpOrderDate.Value Then
                            Debug.Print("34")
                            MsgBox("Delivery Date Cannot Be Less Than Document Date.", MsgBoxStyle.Information, "Message")
                            dgrdOrder.CurrentCell = .Cells("DEL_DATE")
                            e.Cancel = True
                            Debug.Print("35")
                            Exit Sub
                        End If
                    End If
                    ' Scans every other grid row for the same PROD_ID. A match is rejected only
                    ' when its NEAR_EXP differs, so repeats with equal NEAR_EXP pass. The message
                    ' gives the 1-based row number (intRow + 1).
                    For intRow = 0 To dgrdOrder.RowCount - 1
                        If intRow <> dgrdOrder.CurrentRow.Index Then
                            If dgrdOrder.CurrentRow.Cells("PROD_ID").Value = dgrdOrder.Rows(intRow).Cells("PROD_ID").Value Then
                                If Not Object.Equals(dgrdOrder.CurrentRow.Cells("NEAR_EXP").Value, dgrdOrder.Rows(intRow).Cells("NEAR_EXP").Value) Then
                                    Debug.Print("36")
                                    MsgBox("Same Product : With different near expiry In Row No : " & intRow + 1 & ".", MsgBoxStyle.Information, "Message")
                                    dgrdOrder.CurrentCell = .Cells("NEAR_EXP")
                                    e.Cancel = True
                                    Debug.Print("37")
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                    ' Upper bound of one calendar month. DateAdd clamps to the month's last day,
                    ' so an order dated 31 January allows delivery up to 28 or 29 February.
                    If Not IsDBNull(.Cells("DEL_DATE").Value) AndAlso .Cells("DEL_DATE").Value > DateAdd(DateInterval.Month, 1, DtpOrderDate.Value) Then
                        MsgBox("Delivery Date should not extend 1 Month beyond Document Date", MsgBoxStyle.Information, "Message")
                        dgrdOrder.CurrentCell = .Cells("DEL_DATE")
                        e.Cancel = True
                        Exit Sub
                    End If
                End With
            Catch ex As Exception
                ' Any exception during the checks is shown, and the row is still cancelled so the
                ' user cannot leave it.
                MsgBox(ex.Message)
                e.Cancel = True
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Loads the doctor list from the web service for the global location and company codes and the
    ''' customer location currently selected.
    ''' </summary>
    Private Sub FillDoctors()
        Try
            Dim objDSWeb As New BusServices.WsOrderEntryNew.WsOrderEntryNew
            Dim dsDoct As New DataSet

            ' Detaching the old source first keeps the previous customer's doctors from staying
            ' bound if the call below throws.
            cmbPfCustInst.DataSource = Nothing
            dsDoct = objDSWeb.GetDoctors(gStrLocCode, gStrCompCode, cmbCustLocCode.SelectedValue)
            ' If the returned DataSet has no table named PfCustInst, the lookup yields Nothing and
            ' the combo is left empty.
            cmbPfCustInst.DataSource = dsDoct.Tables("PfCustInst")
            cmbPfCustInst.DisplayMember = "ACC_NAME"
            cmbPfCustInst.ValueMember = "ACC_ID"
            ' Set after binding so that no doctor is preselected, since binding would otherwise
            ' select the first item.
            cmbPfCustInst.SelectedIndex = -1

            objDSWeb = Nothing
            dsDoct = Nothing
        Catch ex As Exception
            ' The error is shown in the information box and then rethrown as an
            ' ApplicationException carrying the form type and the failing method name, so callers
            ' must catch it.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Each key press in the credit days box is passed to AllowNumbersOnly with its event arguments
    ''' before the box applies the character.
    ''' </summary>
    Private Sub TxtCreditDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditDays.KeyPress
        AllowNumbersOnly(e)
    End Sub
End Class

Option Strict Off
Option Explicit On

Imports BusServices.bsOrderEntry
Imports Utilities
Imports System.Math

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    'Variable Declaration

    ''' <summary>
    ''' Writes the caption row of the order grid through each enum column index. The grid is passed
    ''' as Object, so TextMatrix is late bound.
    ''' </summary>
    Private Sub SetFlxOrdColLabels(ByVal GrdflxOrd As Object)
        Try
            With GrdflxOrd
                .TextMatrix(0, EnumOrderDetails.Prod_Code) = "Product Code"
                .TextMatrix(0, EnumOrderDetails.Prod_name) = "Product Name"
                .TextMatrix(0, EnumOrderDetails.Prod_Code) = "Product Code"
                .TextMatrix(0, EnumOrderDetails.LOB_Name) = "Team"
                .TextMatrix(0, EnumOrderDetails.PacksPerCarton) = "Pack Per Carton"
                .TextMatrix(0, EnumOrderDetails.FreeQty) = "Free Qty"
                .TextMatrix(0, EnumOrderDetails.Qty) = "Qty"
                .TextMatrix(0, EnumOrderDetails.PendingQty) = "Pending Qty"
                .TextMatrix(0, EnumOrderDetails.Deli_Date) = "Delivery Date"
                .TextMatrix(0, EnumOrderDetails.NoOfCartons) = "No of Ctns"
                .TextMatrix(0, EnumOrderDetails.SpecialPrice) = "Special Price"
                .TextMatrix(0, EnumOrderDetails.NearExpiry) = "Near Expiry"
                ' The doctor column gets a caption only when the flag is true and the sub type has
                ' no "G". Otherwise its header cell is left unchanged.
                If gstrDoctorListOnOrderDetails And Not gstrSubTranType.Contains("G") Then
                    .TextMatrix(0, EnumOrderDetails.DoctorList) = "Doctor Name"

                End If
            End With
        Catch ex As Exception

            ' Callers always receive an ApplicationException whose message is the original message
            ' plus the form type name and the failing method name. The original exception type is
            ' not carried over.
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub



    ''' <summary>
    ''' Unchecking the box clears every special price in the grid. In ADD mode the grid is reset on
    ''' any change, checked or unchecked.
    ''' </summary>
    Private Sub chkSpecialPrice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecialPrice.CheckedChanged
        'Purpose    : Change the special price if the chk flag set to unchecd state
        Dim IntCnt As Integer
        If chkSpecialPrice.Checked = False Then

            ' Starts at 1 so the caption row keeps its text. Column 21 of each data row is set to
            ' 0.
            For IntCnt = 1 To grdOrder.Rows - 1
                grdOrder.set_TextMatrix(IntCnt, 21, 0)
            Next
            TxtSpPrice.Text = ""

        End If
        ' Setting Rows to 1 drops every data row, and setting it to 2 adds back one blank row. Any
        ' lines already entered are discarded, and the dependent controls are hidden.
        If _StrMode = "ADD" Then  'Set Controls to default State
            grdOrder.Rows = 1
            grdOrder.Rows = 2
            SetControlVisible(False)
        End If

    End Sub

    ''' <summary>
    ''' Fetches special prices for the selected customer and doctor. When one matches the product on
    ''' the grid's current row, it writes the price to column 21 and to TxtSpPrice.
    ''' </summary>
    Private Sub SetSpecialPrice(ByVal strEdit As String)
        'Purpose    : Check product is available in SPLCUSTPRODRATE table
        Dim objOrderBs As BusServices.bsOrderEntry
        Dim objUtility As Utilities.Utilities
        Dim StrTranDate As String
        Dim StrDrid As String
        Dim i As Integer
        Dim intCnt As Integer
        Try

            objOrderBs = New BusServices.bsOrderEntry
            objUtility = New Utilities.Utilities
            ' The doctor id comes from col3 of the selected doctor; an empty string is sent when
            ' no doctor is chosen.
            If cmbDoctor.SelectedItem Is Nothing = False Then
                StrDrid = CType(cmbDoctor.SelectedItem.col3, String)
            Else
                StrDrid = ""
            End If
            ' A lookup runs only when no non-zero price is typed or special prices are not
            ' editable. Example: editable "True" and TxtSpPrice "12.5" gives Val 12.5, so the
            ' lookup is skipped and the typed price stays. Or evaluates both sides, so the Boolean
            ' conversion always runs.
            If Val(TxtSpPrice.Text) = 0 Or Not CType(gstrISSpPriceEditable, Boolean) Then
                ' Resetting first means a product with no matching special price ends with 0 in
                ' column 21 and a blank text box.
                grdOrder.set_TextMatrix(grdOrder.Row, 21, 0)
                TxtSpPrice.Text = ""

                ' The customer id is read from col3 of the selected item in cmbCustCode, so a
                ' customer must be selected before this call.
                objTempDataSet = objOrderBs.GetSpecialPrice(gStrLocCode, CType(cmbCustCode.SelectedItem.col3, String), gStrLoginDate, StrTranDate, StrDrid)
                If IsNothing(objTempDataSet) = False Then

                    If objTempDataSet.Tables(0).Rows.Count > 0 Then


                        ' Every returned row is scanned. If several rows carry the same product
                        ' id, the last one wins.
                        For intCnt = 0 To objTempDataSet.Tables(0).Rows.Count - 1

                            ' Both ids are trimmed, so padding in either value does not prevent a
                            ' match.
                            If Trim(grdOrder.get_TextMatrix(grdOrder.Row, 2)) = Trim(CType(objTempDataSet.Tables(0).Rows(intCnt).Item("PROD_ID"), String)) Then

                                grdOrder.set_TextMatrix(grdOrder.Row, 21, Val(objTempDataSet.Tables(0).Rows(intCnt).Item("INST_PRICE")))
                                TxtSpPrice.Text = Val(objTempDataSet.Tables(0).Rows(intCnt).Item("INST_PRICE"))


                            End If
                        Next

                    End If
                End If
            End If

            objOrderBs = Nothing
        Catch ex As Exception
            ' The message is shown on the form before the exception is rethrown to the caller.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the header checks in a fixed order: order number, customer or location, pending LR, DD
    ''' payment, cheque and credit days. The first failure shows a message, focuses the offending
    ''' control and returns False. True means every applicable check passed.
    ''' </summary>
    Private Function ValidateHeader() As Boolean
        'Purpose    :  To Check whether All Header details entered are Valid
        Dim objOrderBs As New BusServices.bsOrderEntry
        Dim strRet As String
        Dim strerrmsg As String
        Dim Stramount As String
        ValidateHeader = True
        Try
            ' CStr(Nothing) yields an empty string, so this is a blank check.
            If txtOrderNo.Text = CStr(Nothing) Then
                MsgBox("Order No should not be blank", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                txtOrderNo.Focus()
                Exit Function
            End If
            ' A selected item with an empty col1 counts as blank. No selected item means the typed
            ' text is not in the list.
            If CmbCustName.SelectedItem Is Nothing = False Then

                If CmbCustName.SelectedItem.col1 = "" Then
                    ' TranType and the sub type choose the check. INV without "G" needs a
                    ' customer, while STN, or INV with "G", needs gStrLoc instead of the combo
                    ' value.
                    If TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
                        MsgBox("Customer Cannot Be Blank", MsgBoxStyle.Information, "Message")
                        ValidateHeader = False
                        CmbCustName.Focus()
                        Exit Function
                    ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                        If gStrLoc = "" Then
                            MsgBox("Location Cannot Be Blank", MsgBoxStyle.Information, "Message")
                            ValidateHeader = False
                            CmbCustName.Focus()
                            Exit Function
                        End If
                    End If
                End If

                ' Applies only to INV orders with the flag on and a sub type other than exactly
                ' "GS". The service returns a message, and an empty string means nothing is
                ' pending. The login date is sent as MM/dd/yyyy.
                If TranType = "INV" And gblnBlockOrderIfLRPending And gstrSubTranType <> "GS" Then
                    strRet = objOrderBs.ValidatePendingLRUpdation(gStrCompCode, gStrLOBCode, gStrLocCode, CType(CmbCustName.SelectedItem.col3, String), Format(gStrLoginDate, "MM/dd/yyyy"))
                    If strRet <> "" Then
                        MsgBox(strRet, MsgBoxStyle.Information, "Message")
                        ValidateHeader = False
                        CmbCustName.Focus()
                        Exit Function
                    End If
                End If


            Else
                ' For any other TranType this branch shows nothing and validation continues.
                If TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
                    MsgBox("Customer Does Not Exist In the List", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    CmbCustName.Focus()
                    Exit Function
                ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                    MsgBox("Location Does Not Exist In the List", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    CmbCustName.Focus()
                    Exit Function
                End If
            End If

            ' Reads CQ_DD from the row of cmbCustCode's source table at its SelectedIndex, so the
            ' combo order must match the table rows. For a "D" customer, answering Yes continues
            ' and No fails the check.
            If (TranType = "INV" And gblnPopupforDD And Not gstrSubTranType.Contains("G")) Then
                If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CQ_DD") = "D" Then
                    MsgBox("Payment mode for party is DD,hence please collect DD for Billing", MsgBoxStyle.Information, "Message")
                    If MsgBox("Do you wish to continue without collecting DD ?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                        ValidateHeader = False
                        CmbCustName.Focus()
                        Exit Function
                    End If
                End If
            End If

            ' First requires a cheque number, then a minimum length. Example: a length setting of
            ' "6" and cheque "12345" gives 5 < 6, which fails. Longer numbers pass because only
            ' the minimum is checked.
            If TranType = "INV" And UCase(gblnIsChequeMandatoryForOrder) = "TRUE" And Not gstrSubTranType.Contains("G") Then
                If Trim(TxtChqNo.Text) = "" Then
                    MsgBox("Please Enter Cheque No.", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    TxtChqNo.Focus()
                    Exit Function
                ElseIf TxtChqNo.Text.Length < gstrChequeNoLength Then
                    MsgBox("Cheque No. Length Should be " & gstrChequeNoLength & " Digit", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    TxtChqNo.Focus()
                    Exit Function
                End If

            End If




            ' Applies to every transaction type. Val reads the leading number, so "100" passes,
            ' "101" fails, and non-numeric text reads as 0 and passes.
            If Val(TxtCreditDays.Text) >= 101 Then
                MsgBox("Credit Days should be less than 101", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                TxtCreditDays.Focus()
                Exit Function
            End If


        Catch ex As Exception

            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

    End Function

    ''' <summary>
    ''' Copies the grid lines into a "Product" table and sends it to the service with the customer's
    ''' id, type, state and limits. Returns the service's message, or an empty string when the
    ''' service reports nothing. The caller's order value is passed on by reference.
    ''' </summary>
    Private Function validateForDispatchLimit(ByRef dblOrderValue As Double) As String
        Dim strRet As String
        Dim Dttable As DataTable
        Dim objDtset As DataSet
        Dim objDtRow As DataRow
        Dim objBusCPService As BusServices.bsOrderEntry

        Dim intCnt As Integer
        Try
            validateForDispatchLimit = ""
            objDtset = New DataSet
            Dttable = objDtset.Tables.Add("Product")
            objBusCPService = New BusServices.bsOrderEntry

            ' Every column is typed as String with an empty default. Quantities and discount are
            ' stored as Val results converted to text, so a blank quantity becomes "0".
            Dttable.Columns.Add("PROD_ID", Type.GetType("System.String"))
            Dttable.Columns("PROD_ID").DefaultValue = ""

            Dttable.Columns.Add("LOB_ID", Type.GetType("System.String"))
            Dttable.Columns("LOB_ID").DefaultValue = ""

            Dttable.Columns.Add("QTY", Type.GetType("System.String"))
            Dttable.Columns("QTY").DefaultValue = ""

            Dttable.Columns.Add("FREEQTY", Type.GetType("System.String"))
            Dttable.Columns("FREEQTY").DefaultValue = ""

            Dttable.Columns.Add("DISCOUNT", Type.GetType("System.String"))
            Dttable.Columns("DISCOUNT").DefaultValue = ""

            For intCnt = 1 To grdOrder.Rows - 1
                ' Rows with a blank product id are skipped, including the blank row left after a
                ' grid reset.
                If Trim(grdOrder.get_TextMatrix(intCnt, 2)) <> "" Then
                    objDtRow = objDtset.Tables(0).NewRow()
                    objDtRow("PROD_ID") = grdOrder.get_TextMatrix(intCnt, 2)
                    objDtRow("LOB_ID") = grdOrder.get_TextMatrix(intCnt, 18)
                    objDtRow("QTY") = Val(grdOrder.get_TextMatrix(intCnt, 9))
                    objDtRow("FREEQTY") = Val(grdOrder.get_TextMatrix(intCnt, 8))
                    objDtRow("DISCOUNT") = Val(grdOrder.get_TextMatrix(intCnt, 15))
                    objDtset.Tables(0).Rows.Add(objDtRow)

                End If
            Next
            ' Customer type, state and both limits come from cmbCustCode's source table at
            ' SelectedIndex. Val turns a missing limit into 0.
            strRet = objBusCPService.ValidateDispatchLimit(gStrCompCode, gStrLocCode, gStrLOBCode, CType(cmbCustCode.SelectedItem.col3, String), CType(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CUST_TYPE_ID"), String), CType(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("STATE_ID"), String), objDtset, Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CUST_MIN_DESP_LIMIT")), Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CUST_MAX_INV_LIMIT")), dblOrderValue)
            If strRet <> "" Then
                validateForDispatchLimit = strRet
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Only for INV orders: prices each grid line that has a quantity, writes the net rate to
    ''' column 19 and shows the summed order value in txtOrderValue. For other types the text box is
    ''' left as it is.
    ''' </summary>
    Private Function DisplayOrderValue() As Object
        Dim dblOrderValue As Double
        Dim Intcnt As Integer
        Dim objOrderBs As BusServices.bsBatch
        Dim objDt As DataSet
        Try
            objOrderBs = New BusServices.bsBatch
            objDt = New DataSet
            If TranType = "INV" Then
                For Intcnt = 1 To grdOrder.Rows - 1
                    If Trim(grdOrder.get_TextMatrix(Intcnt, 9)) <> "" Then
                        ' Rates are fetched by location, the row's LOB (column 18), company, the
                        ' row's product (column 2) and the customer's state.
                        objDt = objOrderBs.GetBatchesQtyRate(gStrLocCode, grdOrder.get_TextMatrix(Intcnt, 18), gStrCompCode, grdOrder.get_TextMatrix(Intcnt, 2), "%", "Y", CType(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("STATE_ID"), String), False, False)
                        ' The rate column is named "RATE" plus the customer type id, and the
                        ' discount percent comes from column 15. Example: type 2 selects RATE2,
                        ' and a rate of 100 with discount 10 gives 100 - 100*10/100 = 90. With no
                        ' rows returned, column 19 keeps its earlier value.
                        If objDt.Tables(0).Rows.Count > 0 Then
                            'Calculate the line item total and sum totals as Order value 
                            'Apply the line discount to the item rate
                            grdOrder.set_TextMatrix(Intcnt, 19, objDt.Tables(0).Rows(0).Item("RATE" & Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CUST_TYPE_ID"))) - (Val(objDt.Tables(0).Rows(0).Item("RATE" & Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CUST_TYPE_ID"))) * Val(grdOrder.get_TextMatrix(Intcnt, 15)) / 100)))
                        Else
                            'Ibis item doesnt exists in Dipatch DB
                        End If
                        ' The line value is (quantity minus free quantity) times the net rate.
                        ' Example: quantity 12, free 2 and rate 90 add (12-2)*90 = 900 to the
                        ' total.
                        dblOrderValue = Val(dblOrderValue) + ((Val(grdOrder.get_TextMatrix(Intcnt, 9)) - Val(grdOrder.get_TextMatrix(Intcnt, 8))) * Val(Trim(grdOrder.get_TextMatrix(Intcnt, 19))))
                    End If
                Next Intcnt
                txtOrderValue.Text = Val(dblOrderValue)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Enforces special prices only when the box is checked and the gstrISSpPriceMandatory
    ''' parameter from IbisParameters.xml is "TRUE" after trimming; the comparison is
    ''' case-sensitive. Returns False if any line fails.
    ''' </summary>
    Private Function CheckMandatory() As Boolean
        'Purpose    : Check mandatory condition like Specialprice is Empty or not for select product
        Dim objParam As New BusServices.bsMiscelleanous
        Dim strparamvalue As String
        Dim IntCnt As Integer

        Try
            CheckMandatory = True
            If chkSpecialPrice.Checked Then
                strparamvalue = objParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrISSpPriceMandatory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
                If Trim(strparamvalue) = "TRUE" Then

                    ' The loop does not stop at the first failure. Every line with a quantity but
                    ' a blank or zero special price gets its own message.
                    For IntCnt = 1 To grdOrder.Rows - 1

                        If Trim(grdOrder.get_TextMatrix(IntCnt, 9)) <> CStr("") Then
                            If Val(Trim(grdOrder.get_TextMatrix(IntCnt, 21))) = 0 Then
                                ' The row number shown is the grid row index, and the first data
                                ' line is 1.
                                MsgBox("Special price is Mandatory in Row " & IntCnt, MsgBoxStyle.Information, "Message")
                                CheckMandatory = False
                            End If

                        End If

                    Next
                End If
            End If
            objParam = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

End Class

Imports BusServices
Imports BusServices.bsCommon
Imports BusServices.bsINVOICEENTRY
Imports BusServices.bsOrderEntry
Imports BusServices.bsCuststk
Imports BusServices.bsUtilities
Imports BusServices.bsSAEntry
Imports System
Imports Utilities
Imports DosPrinting.PrnFunctions
Imports System.Drawing.Printing
Imports BusServices.bsSalesPromotion
Imports Microsoft.VisualBasic
Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The customer's CASH_DISC is read from the row at cmbCustCode.SelectedIndex in its source
    ''' table, so that index must match a row whenever a customer name is selected. A null or zero
    ''' CASH_DISC leaves both controls as they are.
    ''' </summary>
    Private Sub chkCashDisc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCashDisc.CheckedChanged
        If gblnCashDiscEditableAtOrderEntry = False Then
            ' In ADD mode the box is re-checked and refilled whenever the customer has a positive
            ' CASH_DISC, so unchecking it does not hold. Setting Checked to True raises this event
            ' once more, but the nested call finds the same values and changes nothing.
            If _StrMode = "ADD" Then
                If CmbCustName.SelectedItem IsNot Nothing Then
                    If TranType = "INV" Then
                        If UCase(gstrCashTradeDiscCustwise) = "TRUE" Then
                            If Not IsDBNull(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC")) Then
                                If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC") > 0 Then
                                    chkCashDisc.Checked = True
                                    txtCashDisc.Text = Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC"))
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf _StrMode = "EDIT" Then
                ' In EDIT mode only checking the box pulls the customer's value. Unchecking clears
                ' the amount to 0.
                If chkCashDisc.Checked = True Then
                    If CmbCustName.SelectedItem IsNot Nothing Then
                        If TranType = "INV" Then
                            If UCase(gstrCashTradeDiscCustwise) = "TRUE" Then
                                If Not IsDBNull(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC")) Then
                                    If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC") > 0 Then
                                        chkCashDisc.Checked = True
                                        txtCashDisc.Text = Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex).Item("CASH_DISC"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    txtCashDisc.Text = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each keystroke goes through AllowNumbersOnly. Any exception is shown both in txtInformation
    ''' and in a message box rather than thrown.
    ''' </summary>
    Private Sub txtchqAmt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtchqAmt.KeyPress
        Try
            AllowNumbersOnly(e)
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub TxtChqNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqNo.KeyPress
        Try
            AllowNumbersOnly(e)
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' blnFreeQty is ByRef and comes back False when the user declines a multiples prompt or an
    ''' error occurs. Everything after that row is then left unprocessed. Errors jump to label 10,
    ''' show a message and return False.
    ''' </summary>
    Private Sub FlxScheme(ByRef blnFreeQty As Boolean)
        On Error GoTo 10
        Dim objBsCommon As New bsCommon
        Dim strSchemeID As String
        Dim strInstID As String
        Dim ds As New DataSet, dsB As New DataSet
        Dim objBsorder As New bsOrderEntry
        Dim strProd As String
        Dim strCustTaxBase As String
        Dim Dsscheme As New DataSet

        ' ds holds the "BudProduct" table used later to check budget eligibility. dsB gives the
        ' customer's TAX_BASE from its first row, and strCustTaxBase stays empty when there is
        ' none.
        ds = objBsorder.GetBudgetedProducts(gStrLOBYear, gStrLoginDate)
        dsB = objBsorder.GetCustomerTaxBaseByIDJais(gStrLOBCode, gStrCompCode, gStrLocCode, cmbCustCode.SelectedItem.col3)
        If dsB.Tables(0).Rows.Count > 0 Then
            strCustTaxBase = dsB.Tables(0).Rows(0).Item("TAX_BASE")
        End If
        blnFreeQty = True

        Dim strFilter As String
        Dim blnFlag As Boolean
        Dim dblFreeQty As Double
        Dim dblScheme As Double
        Dim dblFinalScheme As Double
        Dim lng As Long
        Dim lngMOD As Long
        Dim msg As String
        With grdOrder
            ' Builds quoted ID lists for GetScheme. For products A and B the result is 'A','B',''
            ' including a trailing empty item, and the institution list from column 23 is built
            ' the same way.
            For intIndex As Integer = 1 To grdOrder.Rows - 1
                strProd = strProd & Trim(.TextMatrix(intIndex, 2)) & "','"
                strInstID = strInstID & Trim(.TextMatrix(intIndex, 23)) & "','"
            Next
            strProd = "'" & strProd & "'"
            ' Either the per-row institution list or the single doctor ID (col3) is sent, and the
            ' same choice is repeated per row when the filter is built below.
            If gstrDoctorListOnOrderDetails = True And gstrSubTranType.Contains("G") = False Then
                strInstID = "'" & strInstID & "'"
            Else
                If cmbDoctor.SelectedItem IsNot Nothing Then
                    strInstID = cmbDoctor.SelectedItem.col3
                Else
                    strInstID = ""
                End If
            End If
            Dsscheme = objBsorder.GetScheme(gStrCompCode, gStrLOBCode, gStrLocCode, cmbCustCode.SelectedItem.col3, cmbCustCode.SelectedItem.col4, strCustTaxBase, gStrLoginDate, strInstID, strProd)
            If Dsscheme.Tables("Scheme").Rows.Count > 0 Then
                ' Rows with no product in column 2 or a zero quantity in column 9 are skipped.
                ' blnFlag and dblFinalScheme are reset for each row so no earlier row's result
                ' carries over.
                For intRow As Integer = 1 To grdOrder.Rows - 1
                    blnFlag = True
                    dblFinalScheme = 0
                    If .TextMatrix(intRow, 2) <> "" And Val(.TextMatrix(intRow, 9)) <> 0 Then
                        dblScheme = Val(.TextMatrix(intRow, 9))
                        ' The first filter matches product, slab range, customer account and
                        ' institution. The quantity is written into the expression as a numeric
                        ' literal, so 25 gives "25 >= FROM_SLAB and 25 <=UPTO_SLAB".
                        If gstrDoctorListOnOrderDetails = True And gstrSubTranType.Contains("G") = False Then
                            strFilter = "PROD_ID ='" & .TextMatrix(intRow, 2) & "' and " & dblScheme & " >= FROM_SLAB and " & dblScheme & " <=UPTO_SLAB and ACC_ID ='" & CmbCustName.SelectedItem.col3 & "' and inst_id ='" & .TextMatrix(intRow, 23) & "' "
                        Else
                            If cmbDoctor.SelectedItem IsNot Nothing Then
                                strFilter = "PROD_ID ='" & .TextMatrix(intRow, 2) & "' and " & dblScheme & " >= FROM_SLAB and " & dblScheme & " <=UPTO_SLAB and ACC_ID ='" & CmbCustName.SelectedItem.col3 & "' and inst_id ='" & cmbDoctor.SelectedItem.col3 & "' "
                            Else
                                strFilter = "PROD_ID ='" & .TextMatrix(intRow, 2) & "' and " & dblScheme & " >= FROM_SLAB and " & dblScheme & " <=UPTO_SLAB and ACC_ID ='" & CmbCustName.SelectedItem.col3 & "' and inst_id ='' "
                            End If
                        End If
                        Dsscheme.Tables("Scheme").DefaultView.RowFilter = strFilter
                        ' When no customer- or institution-specific scheme matches, the filter
                        ' falls back to product and slab alone, so a general scheme can still
                        ' apply.
                        If Dsscheme.Tables("Scheme").DefaultView.Count = 0 Then
                            strFilter = "PROD_ID ='" & .TextMatrix(intRow, 2) & "' and " & dblScheme & " >= FROM_SLAB and " & dblScheme & " <=UPTO_SLAB "
                            Dsscheme.Tables("Scheme").DefaultView.RowFilter = ""
                            Dsscheme.Tables("Scheme").DefaultView.RowFilter = strFilter
                        End If

                        If Dsscheme.Tables("Scheme").DefaultView.Count > 0 Then
                            ' The sort runs before row 0 is read, so the scheme chosen is the one
                            ' ordered first by location, customer type, tax base and account, all
                            ' descending.
                            Dsscheme.Tables("Scheme").DefaultView.Sort = "LOC_ID DESC, CUST_TYPE_ID DESC,TAX_BASE DESC,ACC_ID DESC"
                            strSchemeID = Dsscheme.Tables("Scheme").DefaultView(0).Item("SCHEME_TYPE")
                            Select Case strSchemeID
                                Case "S000001", "S000002"
                                    ' With IS_EXCLUSIVE "Y" the quantity is measured in units of
                                    ' BASE_VALUE; otherwise it is measured in units of BASE_VALUE
                                    ' + FREE_VALUE. Example: qty 25, base 10, free 1,
                                    ' non-exclusive gives unit 11, lngMOD = 25 Mod 11 = 3, and
                                    ' dblFinalScheme = 11.
                                    If Dsscheme.Tables("Scheme").DefaultView(0).Item("IS_EXCLUSIVE") = "Y" Then
                                        lng = objBsCommon.Floor_Number(dblScheme / Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE"))
                                        lngMOD = dblScheme Mod Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE")
                                        dblFinalScheme = Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE")
                                    Else
                                        lng = objBsCommon.Floor_Number(dblScheme / (Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE") + Dsscheme.Tables("Scheme").DefaultView(0).Item("FREE_VALUE")))
                                        lngMOD = dblScheme Mod (Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE") + Dsscheme.Tables("Scheme").DefaultView(0).Item("FREE_VALUE"))
                                        dblFinalScheme = Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE") + Dsscheme.Tables("Scheme").DefaultView(0).Item("FREE_VALUE")
                                    End If
                                    blnFlag = True
                                    ' For INV with the approval flag set and no doctor chosen,
                                    ' free quantity applies only if the product appears in
                                    ' BudProduct. Otherwise blnFlag stays False, column 8 is not
                                    ' written and no prompt appears.
                                    If TranType = "INV" And gstrApprovalMandatoryFreeLimit = "TRUE" Then
                                        If cmbDoctor.SelectedItem Is Nothing Then
                                            ds.Tables("BudProduct").DefaultView.RowFilter = ""
                                            ds.Tables("BudProduct").DefaultView.RowFilter = "PROD_ID='" & .TextMatrix(intRow, 2) & "'"
                                            If ds.Tables("BudProduct").DefaultView.Count = 0 Then
                                                blnFlag = False
                                            Else
                                                blnFlag = True
                                            End If
                                        Else
                                            blnFlag = True
                                        End If
                                    Else
                                        blnFlag = True
                                    End If
                                    If blnFlag = True Then
                                        ' Free quantity is lng times FREE_VALUE, written to column
                                        ' 8. After this, blnFlag is reused to mean "quantity is an
                                        ' exact multiple".
                                        dblFreeQty = lng * Val(Dsscheme.Tables("Scheme").DefaultView(0).Item("FREE_VALUE"))
                                        .TextMatrix(intRow, 8) = dblFreeQty
                                        If lngMOD <> 0 Then
                                            blnFlag = False
                                        End If


                                        ' A remainder, such as the 3 in the example above, asks
                                        ' the user whether to continue. Column 4 supplies the
                                        ' row's label in the message. Answering No returns at once
                                        ' with blnFreeQty False.
                                        If blnFlag = False And dblFinalScheme > 0 Then
                                            msg = "Quantity discount is in multiples of " & dblFinalScheme & " For " & Trim(.TextMatrix(intRow, 4)) & vbCrLf & " Do You Wish To Continue"
                                            If MsgBox(msg, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                                                blnFreeQty = False
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                ' These scheme types copy BASE_VALUE straight into column 16 or
                                ' column 15 instead of working out a free quantity.
                                Case "S000003"
                                    .TextMatrix(intRow, 16) = Val(Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE"))
                                Case "S000005"
                                    .TextMatrix(intRow, 15) = Val(Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE"))
                                Case "S000006"
                                    .TextMatrix(intRow, 15) = Val(Dsscheme.Tables("Scheme").DefaultView(0).Item("BASE_VALUE"))
                            End Select
                        End If
                    End If
                Next
            End If
            ' Reached only when every row passed or the user accepted each prompt.
            blnFreeQty = True
        End With

        Exit Sub
10:
        MsgBox(Err.Number & " . " & Err.Description, MsgBoxStyle.Information, "bPAckList - FlxScheme")
        blnFreeQty = False
    End Sub
    ''' <summary>
    ''' Checks one grid row by delegating the scheme lookup to Get_Scheme. Its result is False only
    ''' when the user declines the multiples prompt. Column 12 goes through CDate with no error
    ''' handling here, so a value that is not a date throws to the caller.
    ''' </summary>
    Private Function ValidateForFreeQty(ByVal i As Integer) As Boolean
        Dim strProductId As String
        Dim strInstID As String
        Dim dblFinalScheme As Double
        Dim strSchemeID As String
        Dim strSchemeName As String
        Dim strSchemeDesc As String
        Dim lngMOD As Long
        Dim blnFlag As Boolean
        Dim objBsorder As New bsOrderEntry
        Dim ds As New DataSet
        Dim strCustTaxBase As String
        Dim objBsCommon As New bsCommon
        Dim strMsg As String
        ds = objBsorder.GetCustomerTaxBaseByIDJais(gStrLOBCode, gStrCompCode, gStrLocCode, cmbCustCode.SelectedItem.col3)
        If ds.Tables(0).Rows.Count > 0 Then
            strCustTaxBase = ds.Tables(0).Rows(0).Item("TAX_BASE")
        End If
        ' The doctor's col2 is used here as the institution ID, whereas FlxScheme uses col3.
        If cmbDoctor.SelectedItem IsNot Nothing Then
            strInstID = cmbDoctor.SelectedItem.col2
        Else
            strInstID = ""
        End If
        With grdOrder
            strProductId = Trim(.TextMatrix(i, 2))
            If strProductId <> "" And Val(.TextMatrix(i, 9)) > 0 Then
                ' blnFlag and lngMOD are read after this call, so the check depends on Get_Scheme
                ' setting them. The column 9 quantity is passed twice, once through CDbl and once
                ' through Val.
                Call objBsCommon.Get_Scheme(gStrCompCode, gStrLOBCode, strProductId, 0, CDate(.TextMatrix(i, 12)), gStrLocCode, cmbCustCode.SelectedItem.col4, strCustTaxBase, cmbCustCode.SelectedItem.col3, strInstID, "D", strSchemeID, strSchemeName, strSchemeDesc, dblFinalScheme, CDbl(.TextMatrix(i, 9)), 0, gstrFilePath_IbisParameter & "IbisParameters.xml", 0, True, blnFlag, lngMOD, "", "", "", False, 0, Val(.TextMatrix(i, 9)))

                ' Here lngMOD itself is reported as the multiple, and the prompt shows only when
                ' it is above zero.
                If blnFlag = False And lngMOD > 0 Then
                    strMsg = "Quantity discount is in multiples of " & lngMOD & " For " & Trim(.TextMatrix(i, 4)) & vbCrLf & " Do You Wish To Continue"
                    If MsgBox(strMsg, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        Exit Function
                    End If
                End If
            End If
        End With
        ValidateForFreeQty = True
    End Function
    ''' <summary>
    ''' A customer or location must be selected first. Then only rows with non-blank text in column
    ''' 4 have their column 2 product added to the quoted list.
    ''' </summary>
    Private Sub cmdStockStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStockStatus.Click
        Try
            Dim i As Integer
            Dim strProd As String = "'"
            Dim frmPA As Object
            Me.Cursor = Cursors.AppStarting
            If CmbCustName.SelectedItem Is Nothing Then
                If TranType = "INV" Then
                    MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                End If
                CmbCustName.Focus()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            For i = 1 To grdOrder.Rows - 1
                If Trim(grdOrder.TextMatrix(i, 4)) <> "" Then
                    strProd = strProd & Trim(grdOrder.TextMatrix(i, 2)) & "','"
                End If
            Next
            ' No qualifying rows leaves the list empty. Otherwise rows A and B give 'A','B',''
            ' because of the closing quote added here.
            If strProd = "'" Then
                strProd = ""
            Else
                strProd = strProd & "'"
            End If
            ' frmPA is typed Object, so these property sets are late bound and a misspelt name
            ' fails only at run time, landing in the Catch.
            frmPA = New FrmSlStockStatus
            frmPA.Customer_ID = cmbCustCode.SelectedItem.col3
            frmPA.Customer_Type = cmbCustCode.SelectedItem.col4
            frmPA.strStateID = strState_ID
            frmPA.strProdIDIn = strProd
            frmPA.Show()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' F1 runs the stock status handler and F2 runs cmdSchemeStatus_Click, with the key event args
    ''' passed on as the EventArgs.
    ''' </summary>
    Private Sub FrmOrderEntry_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                cmdStockStatus_Click(sender, e)
            ElseIf e.KeyCode = Keys.F2 Then
                cmdSchemeStatus_Click(sender, e)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

Imports BusServices.WsOrderEntry
Imports System
Imports System.Web
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clicking the header cell of column 29 toggles the tick for every order at once; clicking a
    ''' data cell in column 29 toggles only that row. Only rows whose column 13 reads "Pending" can
    ''' ever be ticked.
    ''' </summary>
    Private Sub flxFind_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxFind.ClickEvent
        Dim lstrSelected As String
        Dim nodeRow As Integer
        With flxFind
            ' For example, if any row already has "Y" the header click clears every row; if none
            ' does, every Pending row becomes "Y" and every other row is blanked.
            If .Col = 29 And .MouseRow = 0 Then
                ' The scan stops at the first "Y" found, so lstrSelected ends as "Y" only when at
                ' least one row is ticked.
                For i As Integer = 1 To flxFind.Rows - 1
                    If flxFind.TextMatrix(i, 29) = "Y" Then
                        lstrSelected = "Y"
                        Exit For
                    Else
                        lstrSelected = ""
                    End If
                Next
                If lstrSelected = "Y" Then
                    For i As Integer = 1 To flxFind.Rows - 1
                        flxFind.TextMatrix(i, 29) = ""
                    Next i
                Else
                    For i As Integer = 1 To flxFind.Rows - 1
                        If flxFind.TextMatrix(i, 13) = "Pending" Then
                            flxFind.TextMatrix(i, 29) = "Y"
                        Else
                            flxFind.TextMatrix(i, 29) = ""
                        End If
                    Next i

                End If
            Else
                ' A single-row toggle flips "" to "Y" or "Y" to "" only while that row's status is
                ' Pending, so non-pending rows stay as they are.
                If flxFind.Col = 29 Then
                    nodeRow = Me.flxFind.RowSel
                    If (flxFind.TextMatrix(nodeRow, 29) = "" And flxFind.TextMatrix(nodeRow, 13) = "Pending") Then
                        flxFind.TextMatrix(nodeRow, 29) = "Y"
                    ElseIf (flxFind.TextMatrix(nodeRow, 29) = "Y" And flxFind.TextMatrix(nodeRow, 13) = "Pending") Then
                        flxFind.TextMatrix(nodeRow, 29) = ""
                    End If

                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the chosen search row into the header controls, then asks the business service for the
    ''' order lines and fills grdOrder from them. It finishes by showing the details tab in view
    ''' mode, with the product category locked.
    ''' </summary>
    Private Sub flxFind_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxFind.DblClick

        Dim mobjUT As New Utilities.Utilities

        Try
            ' A grid with only its header row has no orders to open.
            If flxFind.Rows <= 1 Then Exit Sub

            Me.Cursor = Cursors.AppStarting


            Dim lclsBs_GetDetails As New BusServices.bsOrderEntry
            Dim lDS As New DataSet
            Dim lfnaLogData As fnaLogData
            Dim lSndOrderEntry As SndOrderEntry

            ' Column 2 is shown as the order number, while column 1 is kept in Tag and later sent
            ' as COM_DOC_ID to fetch the lines.
            txtOrderNo.Text = flxFind.TextMatrix(flxFind.Row, 2)

            txtOrderNo.Tag = flxFind.TextMatrix(flxFind.Row, 1)

            DtpOrderDate.Checked = True
            DtpOrderDate.Value = mobjUT.returnAsDateType(flxFind.TextMatrix(flxFind.Row, 4))
            ' The loaded date is kept in Tag so CmdEdit_Click can put it back when editing starts.
            DtpOrderDate.Tag = DtpOrderDate.Value

            txtRefNo.Text = flxFind.TextMatrix(flxFind.Row, 5)

            If flxFind.TextMatrix(flxFind.Row, 6) <> "" Then
                DtpRefDate.Checked = True
                DtpRefDate.Value = mobjUT.returnAsDateType(flxFind.TextMatrix(flxFind.Row, 6))
            End If

            CmbCustName.Text = flxFind.TextMatrix(flxFind.Row, 9)
            cmbPfCustName.Text = flxFind.TextMatrix(flxFind.Row, 21)

            ' The customer code is filled only for INV transactions whose sub-type has no "G".
            If TranType = "INV" And Not gstrSubTranType.Contains("G") Then cmbCustCode.Text = flxFind.TextMatrix(flxFind.Row, 10)
            gStrLoc = flxFind.TextMatrix(flxFind.Row, 8)

            If IsDBNull(flxFind.TextMatrix(flxFind.Row, 15)) = False Then
                CmbProdCategory.Text = flxFind.TextMatrix(flxFind.Row, 15)
            End If

            ' This runs with the category set just above and before the order lines are fetched
            ' and written into grdOrder.
            CmdGetProducts_Click(sender, e)

            Me.Cursor = Cursors.AppStarting

            If flxFind.TextMatrix(flxFind.Row, 11) = "Y" Then chkOctroi.Checked = True

            ' When STN types are shown, the stored flag in column 27 ticks either the service or
            ' the sale box, and both boxes are then disabled so the type cannot change for an
            ' existing order.
            If UCase(gblnIsShowSTNTypeInOrderEntry) Then
                If flxFind.TextMatrix(flxFind.Row, 27) = "Y" Then
                    ChkIsServiceSTN.Checked = True
                    ChkIsServiceSTN.Enabled = False
                    ChkIsSaleSTN.Enabled = False

                Else
                    ChkIsSaleSTN.Checked = True
                    ChkIsSaleSTN.Enabled = False
                    ChkIsServiceSTN.Enabled = False

                End If
            End If

            If flxFind.TextMatrix(flxFind.Row, 20) = "Y" Then chkSpecialPrice.Checked = True
            CmbStatus.Text = flxFind.TextMatrix(flxFind.Row, 13)
            If CmbStatus.Text <> "Pending" And CmbStatus.Text <> "Partly Executed" Then CmbStatus.Enabled = False
            txtOrderValue.Text = flxFind.TextMatrix(flxFind.Row, 12)
            txtRemarks.Text = flxFind.TextMatrix(flxFind.Row, 14)
            TxtChqNo.Text = flxFind.TextMatrix(flxFind.Row, 16)

            CmbTaxForm.Text = flxFind.TextMatrix(flxFind.Row, 18)
            CmbTaxForm.Tag = flxFind.TextMatrix(flxFind.Row, 17)
            chkInst.Checked = (flxFind.TextMatrix(flxFind.Row, 19) = "Y")
            ' Column 21 is also copied into cmbPfCustName above; here it goes to the doctor combo
            ' for INV without "G", and to cmbPfCustName otherwise. A blank value clears both.
            If flxFind.TextMatrix(flxFind.Row, 21) <> "" Then
                If TranType = "INV" AndAlso Not gstrSubTranType.Contains("G") Then
                    ' Clearing the selection first makes the Text assignment pick the matching
                    ' entry afresh.
                    cmbDoctor.SelectedIndex = -1
                    cmbDoctor.Text = flxFind.TextMatrix(flxFind.Row, 21)
                Else
                    cmbPfCustName.Text = flxFind.TextMatrix(flxFind.Row, 21)
                End If

            Else
                cmbPfCustName.Text = ""
                cmbDoctor.SelectedIndex = -1
            End If

            'General Order Discount..
            chkCashDisc.Checked = (flxFind.TextMatrix(flxFind.Row, 22) = "Y")
            txtCashDisc.Text = flxFind.TextMatrix(flxFind.Row, 23)

            cmbFSO.SelectedIndex = -1
            cmbFSO.Text = flxFind.TextMatrix(flxFind.Row, 25)
            ' Val turns a blank or non-numeric cheque amount into 0.
            txtchqAmt.Text = Val(flxFind.TextMatrix(flxFind.Row, 26))
            chkBilltoAgency.Checked = (flxFind.TextMatrix(flxFind.Row, 28) = "Y")

            'Fill The Information
            lfnaLogData = New BusServices.WsOrderEntry.fnaLogData
            lSndOrderEntry = New BusServices.WsOrderEntry.SndOrderEntry
            With lfnaLogData
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
            End With
            With lSndOrderEntry
                .TranType = TranType
                .SubTranType = gstrSubTranType
                .DocType = gstrDocType
                'Sending Order_ID Here...
                .COM_DOC_ID = flxFind.TextMatrix(flxFind.Row, 1)
            End With
            ' The returned DataSet is read by Fill_OrderDetailInformation: table 0 holds one row
            ' per product line, and a "DISCOUNT" table holds the order-level discounts.
            lDS = lclsBs_GetDetails.GetOrderDetails(lSndOrderEntry, lfnaLogData)
            If lDS IsNot Nothing Then
                Call Fill_OrderDetailInformation(lDS)
            End If
            ' The product count is refreshed after the grid has been rebuilt.
            DisplayNoOFProducts()
            lclsBs_GetDetails = Nothing
            lfnaLogData = Nothing
            lSndOrderEntry = Nothing
            lDS = Nothing
            txtInformation.Text = "View Order Entry...."
            CmdDelete.Enabled = True
            txtOrderValue.ReadOnly = True
            sstabMain.SelectedTab = sstabDetails
            Me.Cursor = Cursors.Default

            ' The product list cannot be re-fetched or its category changed while viewing a loaded
            ' order.
            CmdGetProducts.Enabled = False
            CmbProdCategory.Enabled = False
            CmbProdCategory_Click(sender, e)


        Catch exp As Exception
            ' Errors from the fill, which is rewrapped with the form and method name, are shown
            ' here instead of being passed on.
            Me.Cursor = Cursors.Default
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        mobjUT = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds grdOrder from table 0 of the DataSet, one grid row per order line, and copies the
    ''' first DISCOUNT row into the discount boxes. Any failure is rethrown as an
    ''' ApplicationException naming the form and failing method.
    ''' </summary>
    Private Function Fill_OrderDetailInformation(ByVal DsOrderData As DataSet)

        Dim mobjUT As New Utilities.Utilities

        Try
            Dim lclsBs_GetDetails As New BusServices.bsOrderEntry

            ' Setting Rows to 1 drops every previous line and leaves only the header row.
            grdOrder.Rows = 1
            grdOrder.ColWidth(3) = 1200

            For lintCtr As Integer = 0 To DsOrderData.Tables(0).Rows.Count - 1
                ' blnEnter_Cell is kept False while rows are filled; CmdEdit_Click sets it True
                ' before it calls grdOrder_EnterCell.
                blnEnter_Cell = False
                grdOrder.Rows = grdOrder.Rows + 1
                grdOrder.Row = grdOrder.Rows - 1

                grdOrder.TextMatrix(grdOrder.Row, 2) = DsOrderData.Tables(0).Rows(lintCtr).Item("ProdId")
                grdOrder.TextMatrix(grdOrder.Row, 3) = DsOrderData.Tables(0).Rows(lintCtr).Item("Prod_Code")
                grdOrder.TextMatrix(grdOrder.Row, 4) = DsOrderData.Tables(0).Rows(lintCtr).Item("Prod_Name")

                grdOrder.TextMatrix(grdOrder.Row, 8) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Free_qty"))
                grdOrder.TextMatrix(grdOrder.Row, 9) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Qty"))
                ' Column 10 holds the quantity still open, e.g. Qty 10 with ALLOCATED_QTY 4 gives
                ' 6.
                grdOrder.TextMatrix(grdOrder.Row, 10) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Qty")) - Val(DsOrderData.Tables(0).Rows(lintCtr).Item("ALLOCATED_QTY"))


                Dim ldvProduct As DataSet

                ldvProduct = New DataSet
                ' Product.xml is read again for every order line and filtered by this line's
                ' product id.
                ldvProduct.ReadXml(gstrFilePath_IbisParameter + "Product.xml")

                If Not ldvProduct Is Nothing Then
                    ldvProduct.Tables(0).DefaultView.RowFilter = "PROD_ID='" & DsOrderData.Tables(0).Rows(lintCtr).Item("PRODID") & "'"
                    If ldvProduct.Tables(0).DefaultView.Count > 0 Then

                    End If
                End If
                ldvProduct = Nothing


                ' A null pack count becomes an empty string, so the test below can treat it as
                ' missing.
                grdOrder.TextMatrix(grdOrder.Row, 6) = IIf(IsDBNull(DsOrderData.Tables(0).Rows(lintCtr).Item("PACKS_PER_CARTON")) = True, "", DsOrderData.Tables(0).Rows(lintCtr).Item("PACKS_PER_CARTON"))

                ' Column 11 is Qty divided by the pack count in column 6, to two decimals: 48 with
                ' 12 per carton gives 4.00. A blank or zero count divides by 1, so 48 stays 48.00.
                If grdOrder.TextMatrix(grdOrder.Row, 6) = "" OrElse CDbl(grdOrder.TextMatrix(grdOrder.Row, 6)) = 0 Then
                    grdOrder.TextMatrix(grdOrder.Row, 11) = FormatNumber(Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Qty")) / 1, 2)
                Else
                    grdOrder.TextMatrix(grdOrder.Row, 11) = FormatNumber((Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Qty")) / Val(grdOrder.TextMatrix(grdOrder.Row, 6))), 2)
                End If


                grdOrder.TextMatrix(grdOrder.Row, 5) = DsOrderData.Tables(0).Rows(lintCtr).Item("LOB_Name")
                grdOrder.TextMatrix(grdOrder.Row, 18) = DsOrderData.Tables(0).Rows(lintCtr).Item("Lob_id")
                grdOrder.TextMatrix(grdOrder.Row, 12) = mobjUT.DateInUIFormat(DsOrderData.Tables(0).Rows(lintCtr).Item("Deli_Date"))
                grdOrder.TextMatrix(grdOrder.Row, 20) = DsOrderData.Tables(0).Rows(lintCtr).Item("NearExpiry")
                ' The stored rate is copied into columns 21, 13 and 19; column 19 is the one
                ' marked for the new rate.
                grdOrder.TextMatrix(grdOrder.Row, 21) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("RATE"))
                grdOrder.TextMatrix(grdOrder.Row, 13) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Rate"))
                'For New Rate
                grdOrder.TextMatrix(grdOrder.Row, 19) = Val(DsOrderData.Tables(0).Rows(lintCtr).Item("Rate"))
                ' Any line with allocated quantity moves a Pending order to "Partly Executed",
                ' which CmdEdit_Click then refuses to edit.
                If Val(DsOrderData.Tables(0).Rows(lintCtr).Item("ALLOCATED_QTY")) > 0 And CmbStatus.Text = "Pending" Then
                    CmbStatus.Text = "Partly Executed"
                End If
                ' Doctor columns 22 and 23 are filled only when the doctor list option is on, the
                ' sub-type has no "G", and both ACC_ID and ACC_NAME are non-null.
                If gstrDoctorListOnOrderDetails And Not gstrSubTranType.Contains("G") Then
                    If Not IsDBNull(DsOrderData.Tables(0).Rows(lintCtr).Item("ACC_ID")) And Not IsDBNull(DsOrderData.Tables(0).Rows(lintCtr).Item("ACC_NAME")) Then
                        grdOrder.TextMatrix(grdOrder.Row, 23) = DsOrderData.Tables(0).Rows(lintCtr).Item("ACC_ID")
                        grdOrder.TextMatrix(grdOrder.Row, 22) = DsOrderData.Tables(0).Rows(lintCtr).Item("ACC_NAME")
                    End If
                End If
            Next
            ' Only the first DISCOUNT row is used, and a null value leaves its box empty.
            If DsOrderData.Tables("DISCOUNT").Rows.Count > 0 Then
                Dim lDrDiscount As DataRow
                lDrDiscount = DsOrderData.Tables("DISCOUNT").Rows(0)
                txtSpDisc.Text = IIf(IsDBNull(lDrDiscount("SP_DISCPER")) = True, "", lDrDiscount("SP_DISCPER"))
                txtBulkPurchDisc.Text = IIf(IsDBNull(lDrDiscount("BULK_PURCHASE_DISCPER")) = True, "", lDrDiscount("BULK_PURCHASE_DISCPER"))
                txtTradeDisc.Text = IIf(IsDBNull(lDrDiscount("TRADE_DISCPER")) = True, "", lDrDiscount("TRADE_DISCPER"))
                TxtCreditDays.Text = IIf(IsDBNull(lDrDiscount("CREDIT_DAYS")) = True, "", lDrDiscount("CREDIT_DAYS"))
                lDrDiscount = Nothing
            End If


            lclsBs_GetDetails = Nothing

        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbCrLf & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
        mobjUT = Nothing
    End Function
    ''' <summary>
    ''' Switches a loaded order into edit mode, but only when the user may edit and the order is not
    ''' Executed, Cancelled or Partly Executed. It sets _StrMode to "EDIT", unlocks the main group
    ''' and the grid, and sets the command buttons for the edit session.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnEdit As Boolean = True
        ' The check on CmdEdit.Enabled also blocks a second edit after this method has disabled
        ' the button.
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        Try
            If CmbStatus.Text = "Executed" Or CmbStatus.Text = "Cancelled" Or CmbStatus.Text = "Partly Executed" Then
                MsgBox("Cannot Edit " & CmbStatus.Text & " Orders", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            CmbStatus.Enabled = True
            ' A zero width hides the open-quantity column while editing.
            grdOrder.ColWidth(10) = 0
            Me.Cursor = Cursors.AppStarting
            ' CmbStatus_SelectedIndexChanged reads this mode to block moving the status to an
            ' executed state.
            _StrMode = "EDIT"
            txtInformation.Text = "Editing Order Entry"
            VerticallyAlignAllControlsonGrid()

            'Grouping All Controls Here
            GrpMain.Enabled = True
            txtOrderNo.ReadOnly = True
            grdOrder.Enabled = True
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            ' Save and Find follow the user's permission flags; Find is still switched off a few
            ' lines down.
            CmdSave.Enabled = blnEdit And mblnCanSave
            CmdFind.Enabled = blnEdit And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            ' The order date is reset to the value stored in Tag at load time and then locked.
            DtpOrderDate.Value = DtpOrderDate.Tag
            DtpOrderDate.Enabled = False
            ' blnEnter_Cell is set True just before grdOrder_EnterCell is called directly, so the
            ' handler runs as an edit-mode cell entry.
            blnEnter_Cell = True

            ChkIsServiceSTN.Enabled = False
            ChkIsSaleSTN.Enabled = False

            sstabMain.SelectedTab = sstabDetails
            CmdFind.Enabled = False
            grdOrder_EnterCell(sender, e)
            DtpOrderDate.Focus()
            Me.Cursor = Cursors.Default

        Catch exp As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR : " & exp.Message
            ' The error is shown in the status box, then rethrown with the form and method name
            ' added.
            Throw New ApplicationException(exp.Message & vbCrLf & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Free quantity takes digits only; decimals are allowed only when gstrAllowDecimalInQty reads
    ''' "TRUE" in any case.
    ''' </summary>
    Private Sub TxtFreeQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFreeQty.KeyPress
        Try
            'Allowing Only Numbers Here
            Call AllowNumbersOnly(e)
            If UCase(gstrAllowDecimalInQty) = "TRUE" Then
                ' The check is called with the box's current text and the limits 99999999 and 2.
                Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtFreeQty.Text, 99999999, 2, False)
            Else
                'Do Not Allow Decimal In Qty
                Call DoNotAllowDecimal(e)
            End If
        Catch exp As Exception
            txtInformation.Text = "ERROR : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same key rules as the free-quantity box and then refreshes the product count.
    ''' </summary>
    Private Sub TxtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQty.KeyPress
        Try
            'Allowing Only Numbers Here
            Call AllowNumbersOnly(e)
            If UCase(gstrAllowDecimalInQty) = "TRUE" Then
                Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtQty.Text, 99999999, 2, False)
            Else
                'Do Not Allow Decimal In Qty
                Call DoNotAllowDecimal(e)
            End If
            ' This runs inside the KeyPress event, before the typed key reaches TxtQty.Text.
            DisplayNoOFProducts()
        Catch exp As Exception
            txtInformation.Text = "ERROR : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Digits are enforced only while chkSpecialPrice is ticked; otherwise any key passes.
    ''' </summary>
    Private Sub TxtSpPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSpPrice.KeyPress
        Try
            'Allowing Only Numbers Here
            If chkSpecialPrice.Checked Then
                Call AllowNumbersOnly(e)
            End If
        Catch exp As Exception
            txtInformation.Text = "ERROR : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' In edit mode, choosing "Executed" or "Partly Executed" is refused and the combo goes back to
    ''' "Pending". Outside edit mode any change is kept.
    ''' </summary>
    Private Sub CmbStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStatus.SelectedIndexChanged
        Try
            If _StrMode = "EDIT" Then
                If CmbStatus.Text = "Executed" Or CmbStatus.Text = "Partly Executed" Then
                    MsgBox("Cannot Change The Status To Executed.", MsgBoxStyle.Information, "Message")
                    CmbStatus.Text = "Pending"
                End If
            End If
        Catch exp As Exception
            txtInformation.Text = "ERROR : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Any message starting with "ERR", such as the "ERROR : " texts the handlers write, shows in
    ''' red; all others show in black.
    ''' </summary>
    Private Sub txtInformation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInformation.TextChanged
        If Mid(txtInformation.Text, 1, 3) = "ERR" Then
            txtInformation.ForeColor = Color.Red
        Else
            txtInformation.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Order value keys are limited to numbers; the box is read-only once an order has been loaded.
    ''' </summary>
    Private Sub txtOrderValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderValue.KeyPress
        'Allowing Only Numbers Here
        Try
            Call AllowNumbersOnly(e)
        Catch exp As Exception
            txtInformation.Text = "ERROR : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

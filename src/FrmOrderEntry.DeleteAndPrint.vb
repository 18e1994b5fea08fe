Option Strict Off
Option Explicit On

Imports System.IO
Imports AxMSFlexGridLib

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the order screen's user events: cancelling the loaded order or the orders ticked in
    ''' the find grid, keyboard shortcuts, exporting or printing a grid, and customer selection with
    ''' its drug licence, cash discount, special price and state lookups. It also keeps the editor
    ''' controls that float over grdOrder in step with the current cell.
    ''' VerticallyAlignControlOnGrid stores a grid column index in each editor's Tag, and
    ''' HorizontallyAlignControlOnGrid later reads that Tag to place the editor on the current row
    ''' and load the cell's value, so the vertical pass must run first. Several handlers read or
    ''' write cells of grdOrder.Row by fixed column numbers, so these column positions are shared
    ''' between methods.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim objOrderEntryBS As BusServices.bsOrderEntry
        Dim Status As String
        Dim strOrderNumber As String
        Dim strDisplayOrderNumber As String
        Dim intRow As Integer

        ' The Ctrl+D shortcut calls this handler directly, so it repeats the enabled check and the
        ' delete permission flag here.
        If CmdDelete.Enabled = False Or mblnCanDelete = False Then Exit Sub
        strOrderNumber = ""
        strDisplayOrderNumber = ""
        Try
            ' A loaded order has its key in the Tag and its shown number in the Text. Otherwise
            ' every find-grid row whose column 29 is "Y" is collected, with column 1 as the key
            ' and column 3 as the display number.
            If Trim(txtOrderNo.Text) <> "" And Trim(txtOrderNo.Tag) <> "" Then
                strOrderNumber = Trim("'" & txtOrderNo.Tag & "'")
                strDisplayOrderNumber = "(" & txtOrderNo.Text & ")"
            Else
                ' Row 0 is the header row, so the scan starts at row 1.
                For intRow = 1 To flxFind.Rows - 1
                    If flxFind.get_TextMatrix(intRow, 29) = "Y" Then
                        If strOrderNumber = "" Then
                            strOrderNumber = "'" & flxFind.get_TextMatrix(intRow, 1) & "'"
                            strDisplayOrderNumber = "'" & flxFind.get_TextMatrix(intRow, 3) & "'"
                        Else
                            strOrderNumber = strOrderNumber & "," & "'" & flxFind.get_TextMatrix(intRow, 1) & "'"
                            strDisplayOrderNumber = strDisplayOrderNumber & "," & "'" & flxFind.get_TextMatrix(intRow, 3) & "'"
                        End If
                    End If
                Next
            End If
            ' For keys 101 and 105 this yields "('101','105')". With no loaded order and no ticked
            ' rows there is nothing to cancel, so the handler leaves before the confirmation.
            If strOrderNumber = "" Then Exit Sub
            strOrderNumber = "(" & strOrderNumber & ")"
            strDisplayOrderNumber = "(" & strDisplayOrderNumber & ")"
            ' Cancel and No both leave without any change. Only Yes goes on to the status call.
            Select Case MsgBox("Are you sure want to cancel this """ & strDisplayOrderNumber & """ Order ! ", vbQuestion + vbYesNoCancel, "Confirmation Message")
                Case vbCancel
                    Exit Sub
                Case vbNo
                    Exit Sub
                Case vbYes
                    Me.Cursor = Cursors.AppStarting
                    objOrderEntryBS = New BusServices.bsOrderEntry

                    ' The string returned by CheckOrderStatus is shown to the user unchanged, and
                    ' then the form is reset through the cancel handler.
                    Status = objOrderEntryBS.CheckOrderStatus(strOrderNumber)
                    MsgBox(Status, MsgBoxStyle.Information, "Message")
                    objOrderEntryBS = Nothing
                    Me.Cursor = Cursors.Default
                    CmdCancel_Click(sender, e)
            End Select
        Catch SysExc As Exception
            ' The cursor is restored here because the Yes branch may have set it to busy before
            ' the failure.
            txtInformation.Text = "ERROR : " & SysExc.Message
            Me.Cursor = Cursors.Default

            MsgBox(SysExc.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The grid editors sit over the details grid, so they are hidden when the list tab is shown.
    ''' </summary>
    Private Sub sstabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sstabMain.SelectedIndexChanged
        If sstabMain.SelectedTab Is sstabList Then
            CmbProduct.Visible = False
            cmbProdCode.Visible = False
            TxtFreeQty.Visible = False
            TxtQty.Visible = False
            DtpDelDate.Visible = False
            TxtSpPrice.Visible = False
        End If
    End Sub

    Private Sub FrmOrderEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Ctrl key combinations arrive as ASCII control characters: Ctrl+A is 1 (Add), Ctrl+S is
        ' 19 (Save), Ctrl+E is 5 (Edit), Ctrl+F is 6 (Find), Ctrl+D is 4 (Delete) and Ctrl+R is 18
        ' (Cancel).
        If Asc(e.KeyChar) = 1 Then
            Call CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            Call CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            Call CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            Call CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            Call CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            Call CmdCancel_Click(sender, e)
        End If
    End Sub
    Public Sub Delete_XMLFile()
        Try
            ' The path is joined without a separator, so gstrFilePath_IbisParameter must end with
            ' one. File.Delete raises no error when the file is absent. Any other error is
            ' rethrown with the form type and the failing method name.
            System.IO.File.Delete(gstrFilePath_IbisParameter + "Product.xml")
        Catch SysExc As Exception
            txtInformation.Text = "ERROR : " & SysExc.Message
            Throw New ApplicationException(SysExc.Message & vbCrLf & TypeName(Me) & ":" & SysExc.TargetSite.Name)
        End Try
    End Sub

    Private Sub FrmOrderEntry_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed


    End Sub

    Private Sub CmbProduct_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.Validated

        Try
            ' The price box starts read-only, and each rule below may unlock it. The later rule
            ' overrides the earlier one.
            TxtSpPrice.ReadOnly = True
            If CmbCustName.SelectedItem IsNot Nothing Then

                If CmbCustName.SelectedItem.col1 <> "" Then
                    If chkSpecialPrice.Checked = True Then
                        SetSpecialPrice(gstrISSpPriceEditable)
                        If gstrISSpPriceEditable = "TRUE" And TranType = "INV" Then
                            TxtSpPrice.ReadOnly = False
                        End If
                        ' With both settings "TRUE" on an INV order, a price of 0 keeps the box
                        ' read-only even though the first rule unlocked it. A price of 12 unlocks
                        ' it.
                        If gstrSpPriceEditableForSpProdOnlyElder = "TRUE" And TranType = "INV" Then
                            If Val(TxtSpPrice.Text) > 0 Then
                                TxtSpPrice.ReadOnly = False
                            Else
                                TxtSpPrice.ReadOnly = True
                            End If
                        End If
                        ' Only this STN check ignores case. The INV settings must be exactly
                        ' "TRUE".
                        If UCase(gstrSpecialPriceforStn) = "TRUE" And TranType = "STN" Then TxtSpPrice.ReadOnly = False
                    End If
                Else
                    ' When the selected customer's col1 is empty, the product fields of the
                    ' current row are cleared, column 6 is set to 0 rather than blank, and the
                    ' carton count is recomputed for that row.
                    grdOrder.set_TextMatrix(grdOrder.Row, 21, "")

                    TxtSpPrice.Text = ""
                    TxtQty.Text = ""
                    TxtFreeQty.Text = ""
                    TxtSpPrice.Text = ""
                    grdOrder.set_TextMatrix(grdOrder.Row, 2, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 3, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 4, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 18, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 5, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 14, "")
                    grdOrder.set_TextMatrix(grdOrder.Row, 6, 0)
                    NoOfCartons(grdOrder.Row)
                End If
            Else
                ' The prompt appears only while the form is in an add or edit mode, so browsing
                ' does not raise it. Mono validates every control when the form closes: the
                ' product box is left only while it is shown on the grid.
                If _StrMode <> "" AndAlso CmbProduct.Visible Then
                    MsgBox("Select Customer Name", MsgBoxStyle.Information, "Message")
                End If
            End If

        Catch SysExc As Exception
            txtInformation.Text = "ERROR : " & SysExc.Message

            MsgBox(SysExc.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub TxtSpPrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSpPrice.Validated
        Dim objUtility As New Utilities.Utilities  'Utility Class instance to call Functions.

        Try
            ' A price typed while the special price box is unticked is discarded.
            If Val(TxtSpPrice.Text) > 0 And chkSpecialPrice.Checked = False Then
                TxtSpPrice.Text = ""
            End If
            ' Column 21 is written again further down with Val of the text, so the stored value is
            ' numeric. A blank box gives "0", and "12.5x" gives 12.5.
            grdOrder.set_TextMatrix(grdOrder.Row, 21, TxtSpPrice.Text)

            ' Editor values go back to the current row: quantity to column 9, free quantity to
            ' column 8, and the delivery date to column 12 in UI format.
            grdOrder.set_TextMatrix(grdOrder.Row, 9, Val(TxtQty.Text))
            grdOrder.set_TextMatrix(grdOrder.Row, 8, Val(TxtFreeQty.Text))
            grdOrder.set_TextMatrix(grdOrder.Row, 12, objUtility.DateInUIFormat(DtpDelDate.Value))
            grdOrder.set_TextMatrix(grdOrder.Row, 21, Val(TxtSpPrice.Text))
            ' Column 20 is normalised so that anything other than "Y", blank included, becomes
            ' "N".
            If grdOrder.get_TextMatrix(grdOrder.Row, 20) = "Y" Then
                grdOrder.set_TextMatrix(grdOrder.Row, 20, "Y")
            Else
                grdOrder.set_TextMatrix(grdOrder.Row, 20, "N")
            End If

        Catch SysExc As Exception
            MsgBox(SysExc.Message, MsgBoxStyle.Critical, "Error")
        End Try

        objUtility = Nothing
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Dim strMsg As String
        Dim lCount As Integer
        Dim objUtility As Utilities.Utilities

        Try
            objUtility = New Utilities.Utilities
            strMsg = ""

            Me.Cursor = Cursors.AppStarting
            ' The tab is matched by Name. Only the details tab exports grdOrder, with the order
            ' number added to the file name and title. Any other tab exports the find list.
            If sstabMain.SelectedTab.Name = sstabDetails.Name Then  'Print is pressed from Details Tab so get Tab 0 Information Only

                strMsg = objUtility.CreateExcelFile(grdOrder, gstrFilePath_IbisParameter, Me.Text & Trim(txtOrderNo.Text), "Order Entry Details : Order No : - " & Trim(txtOrderNo.Text), gstrISCompanyName)

            Else
                strMsg = objUtility.CreateExcelFile(flxFind, gstrFilePath_IbisParameter, Me.Text, "Order Entry List: ", gstrISCompanyName)
            End If
            ' CreateExcelFile returns an empty string on success. Any other text is shown as an
            ' error.
            If strMsg <> "" Then
                MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
            End If

            objUtility = Nothing
            Me.Cursor = Cursors.Default
        Catch SysExc As Exception
            MsgBox(SysExc.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CmdDelete_ChangeUICues(ByVal sender As System.Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles CmdDelete.ChangeUICues

    End Sub

    Private Sub CmdDOSPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDOSPrint.Click
        Dim strMsg As String
        Dim lCount As Integer
        Dim objUtility As Utilities.Utilities
        Dim strHeader As String
        ' Only the details grid is sent to PrintReport. The header names the order number and the
        ' selected customer's col1.
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then

            Try
                objUtility = New Utilities.Utilities
                strMsg = ""

                Me.Cursor = Cursors.AppStarting
                strHeader = "Order Details For : Order No : - " & Trim(txtOrderNo.Text) & " Customer Name : " & CmbCustName.SelectedItem.col1 & "."
                strMsg = objUtility.PrintReport(grdOrder, strHeader, "", gstrLOBName, _
                        gstrLocationName, "", txtOrderValue.Text, gstrISCompanyName, _
                        CInt(66), gstrFilePath_IbisParameter)
                If strMsg <> "" Then
                    MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                End If

                objUtility = Nothing
                Me.Cursor = Cursors.Default
            Catch SysExc As Exception
                MsgBox(SysExc.Message, MsgBoxStyle.Critical, "Error")
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub CmbCustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        ' The doctor combo's enabled state depends on whether a customer is selected, so it is
        ' refreshed first. The Tag and the cash discount are reset before the new customer is
        ' read.
        chkInst_CheckedChanged(sender, e)
        CmbCustName.Tag = ""
        chkCashDisc.Checked = False
        txtCashDisc.Text = ""

        If CmbCustName.SelectedItem IsNot Nothing Then
            ' Setting the code combo's text moves its SelectedIndex. Every later lookup indexes
            ' cmbCustCode.SourceDataTable by that index, so the two combos must point at the same
            ' customer.
            cmbCustCode.Text = CmbCustName.SelectedItem.col2
            If CmbCustName.SelectedItem.col1 <> "" Then
                CmbCustName.Tag = cmbCustCode.SelectedIndex.ToString
            End If

            ' CBool("TRUE") is True, so this only tests the flag.
            If gblncheckDLNoExpired = CBool("TRUE") Then
                If TranType = "INV" Then
                    Dim objOrd As New BusServices.WsOrderEntry.WsOrderEntry
                    If objOrd.IsDLNoExpired(CmbCustName.SelectedItem.col3, gStrCompCode, gStrLocCode, gStrLoginDate) = True Then
                        MsgBox("Customer " & CmbCustName.Text & " Drug Licence is Expired.", MsgBoxStyle.Information, "Message")
                        CmbCustName.Focus()
                        ' Leaving here skips the octroi, cash discount, doctor, state and special
                        ' price setup, so those keep their reset or earlier values.
                        Exit Sub
                    End If
                End If
            End If

            If TranType = "INV" AndAlso Not gstrSubTranType.Contains("G") Then

                chkOctroi.Checked = cmbCustCode.SelectedItem.col5 = 1

                If UCase(gstrCashTradeDiscCustwise) = "TRUE" Then
                    chkCashDisc.Checked = False
                    ' The DBNull test comes first because comparing DBNull with 0 would throw. A
                    ' CASH_DISC of 2.5 ticks the box and sets both the text and dblCashDiscPer to
                    ' 2.5. A value of 0 or null leaves the box unticked and empty.
                    If Not IsDBNull(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("CASH_DISC")) Then
                        If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("CASH_DISC") > 0 Then
                            chkCashDisc.Checked = True
                            txtCashDisc.Text = Val(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("CASH_DISC"))
                            dblCashDiscPer = Val(txtCashDisc.Text)
                        End If
                    End If
                End If
                If UCase(gstrCustomerBasedDoctor) = "TRUE" Then
                    Call FillCustomerDoctors()
                End If
                strState_ID = cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("STATE_ID")

                ' Customers flagged "Y" get special pricing forced on and locked, while others may
                ' toggle it.
                If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("IS_SPPRICE") = "Y" Then
                    chkSpecialPrice.Checked = True
                    chkSpecialPrice.Enabled = False
                Else
                    chkSpecialPrice.Checked = False
                    chkSpecialPrice.Enabled = True
                End If
            Else
                ' G subtypes and non-INV orders take the state from LOC_STATE instead of the
                ' customer's STATE_ID.
                strState_ID = cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("LOC_STATE")
            End If
        Else
            ' Clearing the customer also clears the code combo, so the two do not disagree.
            cmbCustCode.SelectedIndex = -1
            cmbCustCode.Text = ""
        End If

    End Sub

    Private Sub chkInst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInst.CheckedChanged
        ' The doctor combo is enabled only when a customer is chosen and chkInst is ticked.
        ' Disabling it also drops the selection.
        cmbDoctor.Enabled = (CmbCustName.SelectedIndex <> -1) And chkInst.Checked
        If cmbDoctor.Enabled = False Then
            cmbDoctor.SelectedIndex = -1
        End If
    End Sub

    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGrid, ByVal EnumValue As Integer, _
    ByVal cntl As Object)
        Try
            ' Setting Col moves the grid's current column as a side effect. The Tag set here is
            ' the column index that HorizontallyAlignControlOnGrid reads back.
            flx.Col = EnumValue
            cntl.Tag = EnumValue
            ' The grid reports sizes in twips, and dividing by 15 converts them to pixels at 96
            ' DPI.
            cntl.Width = flx.CellWidth / 15
            cntl.Left = flx.Left + (flx.CellLeft / 15)
        Catch SysExc As Exception
            Throw New ApplicationException(SysExc.Message & vbCrLf & TypeName(Me) & ":" & SysExc.TargetSite.Name)
        End Try
    End Sub

    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            'adding combo also
            HorizontallyAlignControlOnGrid(CmbProduct, grdOrder)
            HorizontallyAlignControlOnGrid(TxtQty, grdOrder)
            HorizontallyAlignControlOnGrid(TxtFreeQty, grdOrder)

            HorizontallyAlignControlOnGrid(DtpDelDate, grdOrder)

            ' To change special price
            HorizontallyAlignControlOnGrid(TxtSpPrice, grdOrder)
            HorizontallyAlignControlOnGrid(cmbProdCode, grdOrder)

            ' The doctor list editor is placed only when its setting is on and the subtype has no
            ' "G".
            If CBool(gstrDoctorListOnOrderDetails) And Not gstrSubTranType.Contains("G") Then
                HorizontallyAlignControlOnGrid(cmbDoctorList, grdOrder)
            End If

        Catch SysExc As Exception
            Throw New ApplicationException(SysExc.Message & vbCrLf & TypeName(Me) & ":" & SysExc.TargetSite.Name)
        End Try
    End Sub

    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGrid)
        Try
            ' The control is declared as Object, and with Option Strict Off every member access
            ' here is late-bound. Each editor must have its column Tag set beforehand.
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' A blank cell clears the combo selection instead of setting empty text.
                If flx.get_TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then

                If flx.get_TextMatrix(flx.Row, Control.tag) <> "" Then
                    ' The cell text is converted to a Date on assignment, so it must parse as a
                    ' date. A blank cell unticks the picker, and any error from that is ignored.
                    Control.value = flx.get_TextMatrix(flx.Row, Control.tag)
                Else
                    Try
                        Control.Checked = False
                    Catch ex As Exception

                    End Try
                End If
            End If

        Catch SysExc As Exception
            Throw New ApplicationException(SysExc.Message & vbCrLf & TypeName(Me) & ":" & SysExc.TargetSite.Name)
        End Try
    End Sub

    Private Sub CmbProdCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProdCategory.SelectedIndexChanged
        ' Changing the category empties the product list, so products from the previous category
        ' cannot be picked.
        CmbProduct.Items.Clear()
    End Sub

End Class

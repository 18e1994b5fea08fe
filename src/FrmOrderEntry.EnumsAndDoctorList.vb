#Region "Imports"
Imports System.Data.SqlClient
Imports BusServices
Imports System.Drawing
#End Region

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Positions of the order header columns, counted from zero, so ACC_ID is 8 and Select_Order is
    ''' 28; LastColumn sits one past the final real column.
    ''' </summary>
    Private Enum EnumOrderHeader
        FirstCol
        COMP_DOC_ID
        COMP_DOC_NO
        DOC_NO
        DOC_DATE
        ORDER_NO
        ORDER_DT
        LOC_ID
        ACC_ID
        ACC_name
        ACC_code
        IF_OCTROI
        SO_VALUE
        SO_STATUS
        REMARKS
        PROD_ANAL_NAME
        ChequeNo
        TaxFormId
        TaxFormName
        instViaStk
        IF_SP_PRICE
        ProformaCustName
        CashDisc
        CasDiscPer
        SMAN_ID
        SMAN_NAME
        CHQ_AMT
        Is_Service_STN
        Is_BilltoAgency
        Select_Order
        LastColumn
    End Enum

    ''' <summary>
    ''' Grid column indexes for order lines, counted from zero (ProdID is 2, Qty is 9, DoctorListID
    ''' is 23), so inserting or moving a member shifts every later column that TextMatrix reads or
    ''' writes.
    ''' </summary>
    Private Enum EnumOrderDetails
        FirstCol                'First Column
        Prod_Short_no
        ProdID
        Prod_Code
        Prod_name               'Description/Item Name
        LOB_Name
        PacksPerCarton
        Prod_UOM                'Unit of measurement
        FreeQty
        Qty
        PendingQty
        NoOfCartons
        Deli_Date
        Rate
        Octroi
        Discount
        GracePeriod
        Balance
        Lobid
        ProductRate
        NearExpiry
        SpecialPrice
        DoctorList
        DoctorListID
        LastColumn
    End Enum

    ''' <summary>
    ''' Opens scheme status only for "INV" transactions whose sub-type lacks "G"; any other case
    ''' returns without a message.
    ''' </summary>
    Private Sub cmdSchemeStatus_Click(sender As Object, e As EventArgs) Handles cmdSchemeStatus.Click
        Dim objcmdSchemeStatus As Object
        Try
            If TranType = "INV" AndAlso Not gstrSubTranType.Contains("G") Then
                Me.Cursor = Cursors.AppStarting
                ' A customer must be chosen by name first, though the id (col3) and type (col4)
                ' passed on are read from the customer code combo.
                If (CmbCustName.SelectedItem Is Nothing) Then
                    MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                    CmbCustName.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                objcmdSchemeStatus = New FrmSchemeStatus
                objcmdSchemeStatus.Customer_ID = cmbCustCode.SelectedItem.col3
                objcmdSchemeStatus.Customer_Type = cmbCustCode.SelectedItem.col4
                objcmdSchemeStatus.Show()
                ' The cursor is restored on both normal exits, the early return above and after
                ' the form is shown.
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Delete clears both the selection and any typed text, so no partial code stays in the box.
    ''' </summary>
    Private Sub cmbCustCode_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbCustCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbCustCode.SelectedIndex = -1
            cmbCustCode.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Keeps the name combo in step with the code: a selected code puts its col2 into the name
    ''' text, and no selection blanks the name.
    ''' </summary>
    Private Sub cmbCustCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            If cmbCustCode.SelectedItem IsNot Nothing Then
                CmbCustName.Text = cmbCustCode.SelectedItem.col2

            Else
                CmbCustName.SelectedIndex = -1
                CmbCustName.Text = ""
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub
    ''' <summary>
    ''' Records the location only in ADD mode with a name chosen, then runs the name validation so
    ''' both entry paths share one set of checks.
    ''' </summary>
    Private Sub cmbCustCode_Validated(sender As Object, e As EventArgs) Handles cmbCustCode.Validated
        Try
            If _StrMode = "ADD" And Not (CmbCustName.SelectedItem Is Nothing) Then
                gStrLoc = cmbCustCode.SelectedItem.col3
            End If
            CmbCustName_Validated(sender, e)
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the chosen product code onto the product name combo by setting its text to col2, or
    ''' clears its selection when no code is chosen.
    ''' </summary>
    Private Sub cmbProdCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbProdCode.SelectedIndexChanged
        If cmbProdCode.SelectedItem Is Nothing Then
            CmbProduct.SelectedIndex = -1
        Else
            CmbProduct.Text = cmbProdCode.SelectedItem.col2
        End If

    End Sub
    ''' <summary>
    ''' Counts grid rows that have a product id and a quantity whose Val is not zero; for example a
    ''' row with Qty "abc" gives Val 0 and is not counted, while "2.5" is counted.
    ''' </summary>
    Private Sub DisplayNoOFProducts()
        Try
            Dim intProdCnt As Integer
            With grdOrder
                ' The loop starts at row 0, so the header row is tested as well.
                For intRowCntr As Integer = 0 To .Rows - 1
                    If .TextMatrix(intRowCntr, EnumOrderDetails.ProdID) <> "" And Val(.TextMatrix(intRowCntr, EnumOrderDetails.Qty)) <> 0 Then
                        intProdCnt += 1
                    End If
                Next
                lblNoOfProducts.Text = "No.Of Products : " & intProdCnt
            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads both doctor combos for the selected customer code, whose col3 is sent with the login
    ''' location and company codes.
    ''' </summary>
    Private Sub FillCustomerDoctors()
        Try
            Dim objBonusMaster As New bsBonusMaster
            Dim objDS As New DataSet
            Dim objUtilities As New Utilities.Utilities
            ' Clearing first keeps doctors of the previously chosen customer from staying in the
            ' list.
            cmbDoctor.Text = ""
            cmbDoctor.Items.Clear()
            objDS = objBonusMaster.GetCustomerDoctors(Trim(gStrLocCode), gStrCompCode, cmbCustCode.SelectedItem.col3)
            ' The same dataset and column list fill both doctor combos, so their items share one
            ' layout.
            Dim ComboColumns() As String = {"ACC_NAME", "ACC_CODE", "ACC_ID"}
            objUtilities.Fill_IBISCombo(cmbDoctor, objDS, ComboColumns)
            lblDoctor.Enabled = True
            cmbDoctor.Enabled = True
            ' The per-line doctor list is filled only when that option is on and the sub-type
            ' lacks "G", and it starts with nothing selected.
            If gstrDoctorListOnOrderDetails And Not gstrSubTranType.Contains("G") Then
                objUtilities.Fill_IBISCombo(cmbDoctorList, objDS, ComboColumns)
                lblDoctor.Enabled = True
                cmbDoctorList.Enabled = True
                cmbDoctorList.SelectedIndex = -1
                cmbDoctorList.Text = ""
            End If
            objBonusMaster = Nothing
            objDS = Nothing
            objUtilities = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            ' Unlike the other handlers this one rethrows, adding the form's type name and the
            ' failing method's name, so its caller must handle the error; a missing customer code
            ' selection ends up here.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each numeric text box passes its keystroke to AllowNumbersOnly, which decides from the event
    ''' arguments whether the key is kept.
    ''' </summary>
    Private Sub txtSpDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpDisc.KeyPress
        AllowNumbersOnly(e)

    End Sub

    Private Sub txtBulkPurchDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBulkPurchDisc.KeyPress
        AllowNumbersOnly(e)

    End Sub

    Private Sub txtTradeDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        AllowNumbersOnly(e)

    End Sub

    Private Sub cmbDoctor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDoctor.Validated

    End Sub
    Private Sub flxFind_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxFind.EnterCell
        Try

        Catch ex As Exception

        End Try
    End Sub
    Private Sub TxtCreditDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditDays.KeyPress
        AllowNumbersOnly(e)

    End Sub
    ''' <summary>
    ''' Enter in the doctor list commits the editor values to the current grid row, and it is the
    ''' last step of entering a line.
    ''' </summary>
    Private Sub cmbDoctorList_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDoctorList.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If blnEnter_Cell = True Then
                    Dim intCurrentRow, intRowCnt As Integer
                    If ValidateGridRow() = False Then Exit Sub
                    intCurrentRow = grdOrder.Row
                    ' Row 0 is the header, so the scan starts at 1; a row is a duplicate when it
                    ' has the selected product id and the same Prod_Short_no as the current row,
                    ' and the current row is left out so that re-entering the same line is
                    ' allowed.
                    For intRowCount As Integer = 1 To grdOrder.Rows - 1
                        If grdOrder.TextMatrix(intRowCount, EnumOrderDetails.ProdID) = cmbProdCode.SelectedItem.col3 And grdOrder.TextMatrix(intRowCount, EnumOrderDetails.Prod_Short_no) = grdOrder.TextMatrix(intCurrentRow, EnumOrderDetails.Prod_Short_no) And intCurrentRow <> intRowCount Then
                            MsgBox("Duplicate Product Selected", MsgBoxStyle.Information, "Message")
                            CmbProduct.Focus()
                            Exit Sub
                        End If
                    Next
                    ' The editors are hidden while the row is written and are shown again only
                    ' after they have been moved to the next row.
                    SetControlVisible(False)
                    If Not IsNothing(CmbProduct.SelectedItem) Then
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.ProdID) = CmbProduct.SelectedItem.col3
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.Prod_name) = CmbProduct.SelectedItem.Col2
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.Prod_Code) = CmbProduct.SelectedItem.Col1
                        ' Val turns empty or non-numeric quantities into 0, which then keeps the
                        ' row out of the product count.
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.Qty) = Val(TxtQty.Text)
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.FreeQty) = Val(TxtFreeQty.Text)
                        Dim objutil As Utilities.Utilities = New Utilities.Utilities
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.Deli_Date) = objutil.DateInUIFormat(Me.DtpDelDate.Value)
                        objutil = Nothing
                        grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.SpecialPrice) = Val(TxtSpPrice.Text)
                        ' Only an existing "Y" is kept; any other value, including empty, is
                        ' stored as "N".
                        If grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.NearExpiry) = "Y" Then
                            grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.NearExpiry) = "Y"
                        Else
                            grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.NearExpiry) = "N"
                        End If
                        If gstrDoctorListOnOrderDetails AndAlso Not gstrSubTranType.Contains("G") Then
                            ' Both a selected item and non-empty text are needed; otherwise the
                            ' doctor id and name on the row are cleared, so an earlier choice does
                            ' not remain.
                            If Not cmbDoctorList.SelectedItem Is Nothing And cmbDoctorList.Text <> "" Then
                                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorListID) = cmbDoctorList.SelectedItem.col3
                                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorList) = cmbDoctorList.SelectedItem.COL1
                            Else
                                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorListID) = ""
                                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorList) = ""
                            End If
                        End If
                        ' On the last row the grid grows by one and the cleared editors move to
                        ' the new row, with the delivery date reset to the login date; on any
                        ' other row the cursor only moves down one row and the editors keep their
                        ' values.
                        If grdOrder.Row = grdOrder.Rows - 1 Then
                            grdOrder.Rows = grdOrder.Rows + 1
                            grdOrder.Row = grdOrder.Rows - 1
                            CmbProduct.Text = ""
                            CmbProduct.SelectedIndex = -1
                            TxtFreeQty.Text = ""
                            TxtQty.Text = ""
                            TxtSpPrice.Text = ""
                            DtpDelDate.Value = gStrLoginDate
                            If gstrDoctorListOnOrderDetails AndAlso Not gstrSubTranType.Contains("G") Then
                                cmbDoctorList.Text = ""
                                cmbDoctorList.SelectedIndex = -1
                            End If
                        Else
                            grdOrder.Row = grdOrder.Row + 1
                        End If
                        ' The editors are realigned to the new current row before they are made
                        ' visible, so they cover the right cells.
                        HorizontallyAlignAllControlsOnGrid()
                        SetControlVisible(True)
                        blnEnter_Cell = True
                        CmbProduct.Focus()
                        ' Recounted after every committed line so the label matches the grid.
                        DisplayNoOFProducts()
                    End If
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Writes the chosen doctor to the current row at once, before Enter commits the line; it needs
    ''' both a selected item and non-empty text.
    ''' </summary>
    Private Sub cmbDoctorList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDoctorList.SelectedIndexChanged
        Try
            If Not cmbDoctorList.SelectedItem Is Nothing And cmbDoctorList.Text <> "" Then
                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorListID) = cmbDoctorList.SelectedItem.COL3
                grdOrder.TextMatrix(grdOrder.Row, EnumOrderDetails.DoctorList) = cmbDoctorList.SelectedItem.COL1
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

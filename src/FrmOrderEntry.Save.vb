#Region "Imports"

Imports BusServices

#End Region

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

#Region "Variant Declaration"
#End Region

#Region "Save Event"
    ''' <summary>
    ''' Runs the checks in a fixed order: header, mandatory fields, details, budgeted free quantity,
    ''' free scheme, dispatch limit, STN type and special-price floor. Any failure leaves through
    ''' Exit Try with the grid kept for correction; only then is the grid turned into a dataset and
    ''' inserted or updated.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim IntCntr As Integer
        Dim lblnStatus As Boolean
        Dim strError As String
        Dim strMode As String
        ' Or means either a missing save right or a disabled button blocks the save.
        If Not mblnCanSave Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        If Not (Main.isSystemDateFormatDDMMYYYY(False)) Then Exit Sub
        Dim obj As New BusServices.bsOrderEntry
        ' Yes runs the save, No discards the entry through ClearForm and cancel, and Cancel leaves
        ' the form untouched.
        Select Case MsgBox("Save ", vbQuestion + vbYesNoCancel, "Message")
            Case vbYes
                Dim SPEntryFlag As String
                Try
                    If ValidateHeader() = False Then Exit Try
                    If CheckMandatory() = False Then Exit Try
                    If ValidateDetails() = False Then Exit Try
                    '----------------------ADDED ON 25 March 2010
                    If TranType = "INV" And gstrApprovalMandatoryFreeLimit = "TRUE" And Not (gstrSubTranType.Contains("G")) Then
                        Dim oBusObj As New BusServices.bsOrderEntry
                        ' The free quantity box is made editable before the check, whatever its
                        ' result.
                        TxtFreeQty.ReadOnly = False
                        Dim objBudProdDs As DataSet = oBusObj.GetBudgetedProducts(gStrLOBYear, gStrLoginDate)
                        If cmbDoctor.SelectedItem Is Nothing Then    'added on 24 jan 2011 to skip this validation if doctor link is selected
                            ' Starts at 1 to skip the header row; rows with an empty product id
                            ' are ignored.
                            For IntCntr = 1 To grdOrder.Rows - 1
                                If grdOrder.get_TextMatrix(IntCntr, 2) <> "" Then
                                    ' The filter is cleared and then rebuilt for each row, for
                                    ' example PROD_ID='P01', so Count shows whether that product
                                    ' is budgeted.
                                    objBudProdDs.Tables("BudProduct").DefaultView.RowFilter = ""
                                    objBudProdDs.Tables("BudProduct").DefaultView.RowFilter = "PROD_ID='" & grdOrder.get_TextMatrix(IntCntr, 2) & "'"
                                    ' A row fails when its product is not budgeted and its free
                                    ' quantity is above zero; for example, free 5 on a product
                                    ' with no match clears column 8 and stops the save. Only the
                                    ' first such row is reported.
                                    If objBudProdDs.Tables("BudProduct").DefaultView.Count = 0 And Val(grdOrder.get_TextMatrix(IntCntr, 8)) > 0 Then
                                        MsgBox("Can't Enter Free Quantity for Non-Budgeted Product : " & grdOrder.get_TextMatrix(IntCntr, 4) & " without Doctor Link", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                        grdOrder.set_TextMatrix(IntCntr, 8, "")
                                        Exit Try
                                    End If
                                End If
                            Next
                        End If
                    End If
                    '---------------------- END Here

                    '---------------------CHECK PRODUCT IS NON BUDGETED OR NOT FOR FLX FREE SCHEME -------------------------------

                    If chkSpecialPrice.Checked = False And CBool(BlnFreeQty) Then
                        ' Runs only when special price is off and BlnFreeQty is true; customers
                        ' whose col4 is "03" skip the scheme check.
                        If cmbCustCode.SelectedItem.col4 <> "03" Then
                            If TranType = "INV" AndAlso Not (gstrSubTranType.Contains("G")) Then
                                Dim BdespFlg As Boolean
                                ' BdespFlg starts False, so the save continues only if FlxScheme
                                ' leaves it True.
                                FlxScheme(BdespFlg)
                                If BdespFlg = False Then
                                    Exit Try
                                End If
                            End If
                        End If
                    End If

                    '--- validate dispatch limit
                    If TranType = "INV" AndAlso Not (gstrSubTranType.Contains("G")) Then
                        Dim dblOrderValue As Double
                        Dim strVal As String
                        If UCase(gstrValidateDispatchLimit) = "TRUE" Or UCase(gstrDisplayOrderValue) = "TRUE" Then
                            ' Returns a prompt text and fills dblOrderValue; an empty text means
                            ' no prompt, and answering No stops the save.
                            strVal = validateForDispatchLimit(dblOrderValue)
                            If strVal <> "" Then
                                If MsgBox(strVal, MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then Exit Try
                            End If
                        End If
                        ' Rounds to two places, so 1234.567 shows as 1234.57; with only the limit
                        ' flag on, txtOrderValue is left unchanged.
                        If UCase(gstrDisplayOrderValue) = "TRUE" Then txtOrderValue.Text = Math.Round(Val(dblOrderValue), 2)
                    End If

                    txtInformation.Text = "Saving The Information..."
                    Me.Cursor = Cursors.AppStarting

                    Dim strCustCode As String
                    ' Direct invoices use the selected customer's col1 as account, while STN and
                    ' "G" invoices use the location.
                    If TranType = "INV" AndAlso Not (gstrSubTranType.Contains("G")) Then
                        strCustCode = cmbCustCode.SelectedItem.col1
                        strSTNType = "-"
                    Else
                        strCustCode = gStrLoc
                    End If

                    ' With the STN type option on, one box must be ticked; if both are ticked,
                    ' service wins and "Y" is stored.
                    If UCase(gblnIsShowSTNTypeInOrderEntry) = "TRUE" And TranType = "STN" Then
                        If ChkIsServiceSTN.Checked = False And ChkIsSaleSTN.Checked = False Then
                            MsgBox("Please Select STN type", MsgBoxStyle.Information, "Message")
                            Exit Try
                        Else
                            strSTNType = If(ChkIsServiceSTN.Checked = True, "Y", "N")
                        End If
                    End If

                    If chkSpecialPrice.Checked = True Then


                        ' DefaultButton2 makes No the default, so Enter goes on with the save.
                        If TranType = "INV" And chkSpecialPrice.Checked = True And CBool(gstrISSpPriceEditable) = True And Not (gstrSubTranType.Contains("G")) Then
                            If MsgBox("Do You Want To Edit The Special Price", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message") = MsgBoxResult.Yes Then
                                Exit Try
                            End If
                        End If
                        Dim strDoctorCode As String
                        ' col3 of the selected doctor goes to the special-price lookup; with no
                        ' doctor an empty code is sent.
                        If cmbDoctor.SelectedItem Is Nothing = False Then
                            strDoctorCode = cmbDoctor.SelectedItem.col3
                        Else
                            strDoctorCode = ""
                        End If
                        If _StrMode = "ADD" Or _StrMode = "EDIT" Then
                            ' Checks each grid row's special price against the floor price of the
                            ' same product for this customer and doctor.
                            If chkSpecialPrice.Checked = True And TranType = "INV" And gstrSpPriceEditableForSpProdOnlyElder = "TRUE" Then
                                Dim intCount As Integer
                                For intCount = 1 To grdOrder.Rows - 1
                                    If grdOrder.get_TextMatrix(intCount, 4) <> "" Then
                                        If objTempDataSet.Tables.Count = 0 Then
                                            objTempDataSet = obj.GetSpecialPrice(gStrLocCode, cmbCustCode.SelectedItem.col3, gStrLoginDate, Nothing, strDoctorCode)
                                        End If
                                        If Not IsNothing(objTempDataSet) Then
                                            If objTempDataSet.Tables(0).Rows.Count > 0 Then
                                                Dim intControl1 As Integer
                                                For intControl1 = 0 To objTempDataSet.Tables(0).Rows.Count - 1

                                                    ' Rows match on trimmed product id. With INST_PRICE
                                                    ' 50, an entered 45 shows the message, resets column
                                                    ' 21 and TxtSpPrice to 50 and stops the save so the
                                                    ' user can save again; 50 or more passes.
                                                    If Trim(grdOrder.get_TextMatrix(intCount, 2)) = Trim(objTempDataSet.Tables(0).Rows(intControl1).Item("PROD_ID")) Then
                                                        Dim Pval As Double
                                                        Pval = objTempDataSet.Tables(0).Rows(intControl1).Item("INST_PRICE")
                                                        If Pval <= Val(grdOrder.get_TextMatrix(intCount, 21)) Then
                                                            'OK
                                                        Else
                                                            MsgBox("Special Price not Less Than " & vbCrLf & Pval & vbCrLf & " For Product: " & Trim(grdOrder.get_TextMatrix(intCount, 4)), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                                            grdOrder.set_TextMatrix(intCount, 21, Pval)
                                                            TxtSpPrice.Text = Pval
                                                            Exit Try
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If

                    'added on 11 apr 2011  
                    Dim objOrderEntry As New BusServices.bsOrderEntry
                    Dim wsOrderEntry As New BusServices.WsOrderEntry.SndOrderEntry
                    Dim ds As New DataSet
                    Dim fna As New BusServices.WsOrderEntry.fnaLogData
                    Dim strOrderNo As String
                    Dim lnOrderNo As Double

                    'Add All the rows of the grid to the dataset
                    GetGridDataSet(ds)
                    ' The dataset is rebuilt from every grid row and replaces ds, so only what
                    ' AddGrdToDataSet returns is saved.
                    ds = AddGrdToDataSet(ds)

                    '---- for insertion set all the properties which will be used inside the business layer
                    wsOrderEntry = setBsProperties()

                    ' Login details travel with the insert or update as log data.
                    fna = setLoginProperties()

                    ' An empty first table stops the save before any database call, and the cursor
                    ' and status line are restored.
                    If ds.Tables(0).Rows.Count = 0 Then
                        MsgBox("Could Not Fill The Data From The Grid", MsgBoxStyle.Information, "Message")
                        txtInformation.Text = "Add Order Entry"
                        Me.Cursor = Cursors.Default
                        Exit Try
                    End If
                    '--- if the add flag is true, add the data to the database
                    If _StrMode = "ADD" Then
                        ' lnOrderNo is filled by the call with the new order number, which is then
                        ' shown in txtOrderNo.
                        strOrderNo = objOrderEntry.InsertOrder(gStrCompCode, gStrLOBCode, gStrLocCode, gstrUserId, _
                                                      gStrLOBYear, gStrLoginDate, ds, wsOrderEntry.AccId, _
                                                      wsOrderEntry.ProdCat, lnOrderNo, fna, wsOrderEntry, TranType, _
                                                      gstrCurrency, gstrExchangeRate, strSTNType)
                        ' An empty ErrorMessage counts as success and goes on to the common
                        ' ClearForm below; otherwise the error is shown and the entry is kept.
                        If wsOrderEntry.ErrorMessage = "" Then
                            txtOrderNo.Text = lnOrderNo
                            MsgBox(wsOrderEntry.DisplayMessage, MsgBoxStyle.Information, "Message")
                            ' Buttons return to browse state only when a positive order number
                            ' came back.
                            If lnOrderNo > 0 Then
                                ClearForm()
                                CmdAdd.Enabled = True And mblnCanAdd
                                CmdEdit.Enabled = False
                                CmdSave.Enabled = False
                                CmdFind.Enabled = True And mblnCanFind
                                CmdDelete.Enabled = True And mblnCanDelete
                            End If
                        Else
                            MsgBox(wsOrderEntry.ErrorMessage, MsgBoxStyle.Information, "Message")
                            txtInformation.Text = "Add Order Entry"
                            Me.Cursor = Cursors.Default
                            Exit Try
                        End If
                    ElseIf _StrMode = "EDIT" Then
                        ' Success and failure both show DisplayMessage and cancel the edit; only
                        ' success clears first and sets the saved status.
                        If objOrderEntry.UpdateOrder(ds, TranType, gStrLoginDate, fna, wsOrderEntry, "") Then
                            MsgBox(wsOrderEntry.DisplayMessage, MsgBoxStyle.Information, "Message")
                            ClearForm()
                            CmdCancel_Click(sender, e)
                            txtInformation.Text = "Data Saved Successfully..."
                        Else
                            MsgBox(wsOrderEntry.DisplayMessage, MsgBoxStyle.Information, "Message")
                            CmdCancel_Click(sender, e)
                        End If
                    End If
                    ' Every path that reaches here clears the form and reloads the grid layout
                    ' through flxSettingLoad, whichever mode ran.
                    ClearForm()
                    objOrderEntry = Nothing
                    wsOrderEntry = Nothing
                    ds = Nothing
                    fna = Nothing
                    Me.Cursor = Cursors.Default
                    flxSettingLoad()
                Catch V_Exception As Exception
                    ' Catches failures from any step, including CBool conversions and service
                    ' calls, and shows them in a box and the status line.
                    MsgBox(V_Exception.Message, MsgBoxStyle.Critical, "Error")
                    txtInformation.Text = "ERROR : Data Not Updated, " + V_Exception.Message
                    Me.Cursor = Cursors.Default
                End Try
            Case vbNo
                ClearForm()
                CmdCancel_Click(sender, e)
                Exit Sub
            Case vbCancel
        End Select


    End Sub
#End Region
#Region "Save Helpers"
    ''' <summary>
    ''' Lays out the order's DataSet: table SOD for the lines (first, so Tables(0) is the lines) and
    ''' table SO with one row for the header fields taken from the controls.
    ''' </summary>
    Private Sub GetGridDataSet(ByVal ds As DataSet)
        Dim dtLines As DataTable = ds.Tables.Add("SOD")
        For Each strCol As String In New String() {"PROD_ID", "LOB_ID", "QTY", "FREE_QTY", "RATE", "DISCOUNT", "OCTROI", "NEAR_EXPIRY", "DOCTOR_ID"}
            dtLines.Columns.Add(strCol)
        Next
        dtLines.Columns.Add("DELI_DATE", GetType(Date))
        Dim dtHead As DataTable = ds.Tables.Add("SO")
        For Each strCol As String In New String() {"ORDER_NO", "REMARKS", "IF_OCTROI", "IF_SP_PRICE", "TAX_FORM_ID", "CHQ_NO", "CHQ_AMT", "IF_INST_VIA_STK", "INST_ID", "PF_ACC_ID", _
                                                   "SMAN_ID", "IF_CASHDISC", "CASH_DISCPER", "SP_DISCPER", "BULK_PURCHASE_DISCPER", "TRADE_DISCPER", "CREDIT_DAYS", "IS_BILLTOAGENCY"}
            dtHead.Columns.Add(strCol)
        Next
        dtHead.Columns.Add("ORDER_DT", GetType(Date))
        Dim drHead As DataRow = dtHead.NewRow()
        drHead("ORDER_NO") = Trim(txtRefNo.Text)
        If DtpRefDate.Checked Then drHead("ORDER_DT") = DtpRefDate.Value.Date
        drHead("REMARKS") = Trim(txtRemarks.Text)
        drHead("IF_OCTROI") = If(chkOctroi.Checked, "Y", "N")
        drHead("IF_SP_PRICE") = If(chkSpecialPrice.Checked, "Y", "N")
        If CmbTaxForm.SelectedItem IsNot Nothing Then drHead("TAX_FORM_ID") = CmbTaxForm.SelectedItem.col2
        drHead("CHQ_NO") = Trim(TxtChqNo.Text)
        drHead("CHQ_AMT") = Val(txtchqAmt.Text)
        drHead("IF_INST_VIA_STK") = If(chkInst.Checked, "Y", "N")
        If cmbDoctor.SelectedItem IsNot Nothing Then drHead("INST_ID") = cmbDoctor.SelectedItem.col3
        If cmbPfCustName.SelectedItem IsNot Nothing Then drHead("PF_ACC_ID") = cmbPfCustName.SelectedItem.col3
        If cmbFSO.SelectedItem IsNot Nothing Then drHead("SMAN_ID") = cmbFSO.SelectedItem.col3
        drHead("IF_CASHDISC") = If(chkCashDisc.Checked, "Y", "N")
        drHead("CASH_DISCPER") = Val(txtCashDisc.Text)
        If Trim(txtSpDisc.Text) <> "" Then drHead("SP_DISCPER") = Val(txtSpDisc.Text)
        If Trim(txtBulkPurchDisc.Text) <> "" Then drHead("BULK_PURCHASE_DISCPER") = Val(txtBulkPurchDisc.Text)
        If Trim(txtTradeDisc.Text) <> "" Then drHead("TRADE_DISCPER") = Val(txtTradeDisc.Text)
        If Trim(TxtCreditDays.Text) <> "" Then drHead("CREDIT_DAYS") = Val(TxtCreditDays.Text)
        drHead("IS_BILLTOAGENCY") = If(chkBilltoAgency.Checked, "Y", "N")
        dtHead.Rows.Add(drHead)
    End Sub

    ''' <summary>Adds every grid row with a product and a quantity to table SOD; the special price (or the rate shown) is the line's rate.</summary>
    Private Function AddGrdToDataSet(ByVal ds As DataSet) As DataSet
        Dim objUtil As New Utilities.Utilities
        For intRow As Integer = 1 To grdOrder.Rows - 1
            If Trim(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.ProdID)) <> "" And Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Qty)) > 0 Then
                Dim dr As DataRow = ds.Tables("SOD").NewRow()
                dr("PROD_ID") = grdOrder.get_TextMatrix(intRow, EnumOrderDetails.ProdID)
                dr("LOB_ID") = grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Lobid)
                dr("QTY") = Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Qty))
                dr("FREE_QTY") = Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.FreeQty))
                dr("DELI_DATE") = objUtil.returnAsDateType(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Deli_Date))
                dr("RATE") = If(Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.SpecialPrice)) > 0, Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.SpecialPrice)), Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.ProductRate)))
                dr("DISCOUNT") = Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Discount))
                dr("OCTROI") = Val(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.Octroi))
                dr("NEAR_EXPIRY") = If(grdOrder.get_TextMatrix(intRow, EnumOrderDetails.NearExpiry) = "Y", "Y", "N")
                dr("DOCTOR_ID") = grdOrder.get_TextMatrix(intRow, EnumOrderDetails.DoctorListID)
                ds.Tables("SOD").Rows.Add(dr)
            End If
        Next
        Return ds
    End Function

    ''' <summary>The order's account (customer, or receiving location), category, kind and id for the service.</summary>
    Private Function setBsProperties() As BusServices.WsOrderEntry.SndOrderEntry
        Dim objOrder As New BusServices.WsOrderEntry.SndOrderEntry
        objOrder.AccId = cmbCustCode.SelectedItem.col3
        If CmbProdCategory.SelectedItem IsNot Nothing Then objOrder.ProdCat = CmbProdCategory.SelectedItem.col2
        objOrder.TranType = TranType
        objOrder.SubTranType = gstrSubTranType
        objOrder.DocType = gstrDocType
        objOrder.COM_DOC_ID = txtOrderNo.Tag & ""
        Return objOrder
    End Function

    ''' <summary>The login the order is saved under.</summary>
    Private Function setLoginProperties() As BusServices.WsOrderEntry.fnaLogData
        Dim objLog As New BusServices.WsOrderEntry.fnaLogData
        objLog.CompCode = gStrCompCode
        objLog.LOB = gStrLOBCode
        objLog.LocCode = gStrLocCode
        Return objLog
    End Function
#End Region
#Region "Key Down Event"
    ''' <summary>
    ''' Enter on the special price ends the line: the line is checked and written into the grid, and
    ''' the editors move to the next row, starting again at the product.
    ''' </summary>
    Private Sub TxtSpPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSpPrice.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If ValidateGridRow() = False Then Exit Sub
                If FillRowDetails() = False Then Exit Sub
                HorizontallyAlignAllControlsOnGrid()
                CmbProduct.SelectedIndex = -1
                cmbProdCode.SelectedIndex = -1
                DisplayNoOFProducts()
                CmbProduct.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Enter moves on to free quantity; the Delete branch does nothing.
    ''' </summary>
    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown

        If e.KeyCode = Keys.Enter Then

            TxtFreeQty.Focus()

        End If
        If e.KeyCode = Keys.Delete Then
        End If

    End Sub

    ''' <summary>
    ''' Enter steps through product, free quantity, quantity, delivery date and special price.
    ''' </summary>
    Private Sub TxtFreeQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFreeQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty.Focus()
        End If
    End Sub
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDelDate.Focus()
        End If
        '--- set or change the default status if the change in quantity is done at later stage  -----------
        If grdOrder.get_TextMatrix(grdOrder.Row, 20) = "" Then
            grdOrder.set_TextMatrix(grdOrder.Row, 20, "N")
        End If
    End Sub
    Private Sub DtpDelDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDelDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSpPrice.Focus()
        End If
    End Sub
#End Region

#Region "Validate Events"
    ''' <summary>
    ''' Only STN is tested; it returns False only when a location is selected whose col1 is empty.
    ''' With nothing selected, it still returns True.
    ''' </summary>
    Private Function Validate_CustName() As Boolean
        Validate_CustName = True
        Try
            If TranType = "STN" Then
                If Not CmbCustName.SelectedItem Is Nothing Then
                    If CmbCustName.SelectedItem.col1 = "" Then
                        If TranType = "INV" Then
                            MsgBox("Customer Cannot Be Blank", MsgBoxStyle.Information, "Message")
                            validate_custname = False
                            CmbCustName.Focus()
                            Exit Function
                        ElseIf TranType = "STN" Then
                            MsgBox("Location Cannot Be Blank", MsgBoxStyle.Information, "Message")
                            validate_custname = False
                            CmbCustName.Focus()
                            Exit Function
                        End If

                    End If
                Else

                End If
            End If
        Catch V_Exception As Exception
            ' The rethrown message adds the form type name and the failing method name.
            Throw New ApplicationException(V_Exception.Message & vbCrLf & TypeName(Me) & ":" & V_Exception.TargetSite.Name)
        End Try
    End Function

#End Region

#Region "GetProducts Click"
    Private Sub CmdGetProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetProducts.Click
        Try
            If Validate_CustName() = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            Dim obj As New BusServices.bsOrderEntry
            Dim dsTemp As New DataSet
            Dim objSnd As New BusServices.WsOrderEntry.SndOrderEntry
            Dim utils As New Utilities.Utilities
            Dim arrCol() As String
            Dim I As Int32
            Dim strCatCode As String
            strCatCode = ""
            ' The category code is taken from col2, but only when col1 is not empty; otherwise
            ' products of all categories are requested.
            If Not CmbProdCategory.SelectedItem Is Nothing Then
                If CmbProdCategory.SelectedItem.col1 <> "" Then
                    strCatCode = CmbProdCategory.SelectedItem.col2
                End If
            End If
            ' STN and "G" invoices need a location. Characters 2 to 5 of the customer code's col3
            ' are passed to the product lookup; for "X1234Y" that is "1234".
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                If CmbCustName.SelectedItem Is Nothing Then
                    MsgBox("Please select a location")
                    CmbCustName.Focus()
                    Exit Try
                ElseIf CmbCustName.SelectedItem.col1 = "" Then
                    MsgBox("Please select a location")
                    CmbCustName.Focus()
                    Exit Try
                Else
                    ' fetch ho sales products as well as depot sales products

                    dsTemp = obj.GetHoProdMasters(gStrLOBCode, Mid(cmbCustCode.SelectedItem.col3, 2, 4), gStrCompCode, strCatCode, gStrLocCode)
                End If
            ElseIf TranType = "INV" AndAlso Not (gstrSubTranType.Contains("G")) Then
                ' In "FIND" mode the category may be left empty even when it is required.
                If gblnInvProdCategoryRequired = True And _StrMode <> "FIND" Then
                    If strCatCode = "" Then
                        MsgBox("Please select a catagory")
                        Exit Try
                    End If
                End If
                ' fetch ho sales products as well as depot sales products
                dsTemp = obj.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode, strCatCode, gStrLocCode)
            End If

            If objSnd.ErrorMessage <> "" Then
                MsgBox(objSnd.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If
            ' The product list is written to Product.xml under the parameter path, replacing any
            ' earlier file.
            dsTemp.WriteXml(gstrFilePath_IbisParameter & "Product.xml")

            ' Four widths for four columns; the zero widths hide the id and batch columns.
            CmbProduct.ColumnWidth = "300;100;0;0"
            arrCol = {"PROD_NAME", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}

            utils.Fill_IBISCombo(CmbProduct, dsTemp, arrCol)

            cmbProdCode.ColumnWidth = "100;0;0;0"
            arrCol = {"PROD_CODE", "PROD_NAMe", "PROD_ID", "BATCH_ITEM"}

            ' The product code combo gets a copy of the default view table, so it does not share
            ' rows with the name combo.
            utils.Fill_IBISCombo(cmbProdCode, dsTemp.Tables(0).DefaultView.ToTable.Copy, arrCol)

            CmbProduct.SelectedIndex = -1
            cmbProdCode.SelectedIndex = -1
            objSnd = Nothing
            dsTemp = Nothing
            utils = Nothing
            obj = Nothing
            ' Both controls are turned off, so products load once per order and the category
            ' cannot change after loading.
            CmdGetProducts.Enabled = False
            CmbProdCategory.Enabled = False

        Catch V_Exception As Exception
            txtInformation.Text = "ERROR : " + V_Exception.Message
            Me.Cursor = Cursors.Default
            MsgBox(V_Exception.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Runs after both the normal path and the catch, so the cursor is always reset.
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "GRID DOUBLE CLICK EVENT"

    ''' <summary>
    ''' A double-click on column 20 toggles the flag; with IntGrdCol at 1 it then offers to delete
    ''' the current row.
    ''' </summary>
    Private Sub grdOrder_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOrder.DblClick
        Try
            Dim blnReply As Boolean
            ' "N" becomes "Y" and "Y" becomes "N"; an empty or other value becomes "N".
            If grdOrder.MouseCol = 20 Then
                If grdOrder.get_TextMatrix(grdOrder.Row, 20) = "N" Then
                    grdOrder.set_TextMatrix(grdOrder.Row, 20, "Y")
                ElseIf grdOrder.get_TextMatrix(grdOrder.Row, 20) = "Y" Then
                    grdOrder.set_TextMatrix(grdOrder.Row, 20, "N")
                Else
                    grdOrder.set_TextMatrix(grdOrder.Row, 20, "N")
                End If
            End If


            If IntGrdCol = 1 Then
                blnReply = MsgBox("Do You Wish To Delete The Current Row : Row No :- " & grdOrder.Row & ".", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes
                If blnReply = True Then
                    ' With two rows, header plus one data row, the only data row is cleared rather
                    ' than removed, so the grid keeps one data row.
                    If grdOrder.Rows = 2 Then
                        CmbProduct.Text = ""
                        grdOrder.set_TextMatrix(1, 5, "")
                        TxtFreeQty.Text = ""
                        TxtQty.Text = ""
                        grdOrder.set_TextMatrix(1, 11, "")
                        grdOrder.set_TextMatrix(1, 12, "")
                        ' Column 20 is cleared on the current row, while the other cleared cells
                        ' are on row 1.
                        grdOrder.set_TextMatrix(grdOrder.Row, 20, "")
                        TxtSpPrice.Text = ""

                        Exit Sub
                    End If
                    ' The header row is never removed.
                    If grdOrder.Row = 0 Then Exit Sub
                    ' The editing controls are hidden before the row goes away.
                    SetControlVisible(False)
                    grdOrder.RemoveItem(grdOrder.Row)

                End If
            End If
            ' Runs after every double-click, so the product count is refreshed after a toggle or a
            ' removal.
            DisplayNoOFProducts()


        Catch V_Exception As Exception
            txtInformation.Text = "ERROR : " + V_Exception.Message
            MsgBox(V_Exception.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Clicking the category does nothing; products load only through the Get Products button.
    ''' </summary>
    Private Sub CmbProdCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProdCategory.Click

    End Sub
End Class

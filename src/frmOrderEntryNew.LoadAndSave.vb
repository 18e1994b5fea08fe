Imports BusServices.WsOrderEntryNew
Imports Microsoft.Reporting.WinForms
Imports EBizClasses
Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens. It packs the session's company, location, line of business,
    ''' document type and option flags into a single-row parameter table and sends it to the service
    ''' in one call. The returned lookup tables then bind the combos, and the form is cleared to a
    ''' blank order.
    ''' </summary>
    Private Sub frmOrderEntryNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objWsOrderEntry As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Dim drwDataLoad As DataRow
        Dim dstLoad As New DataSet
        Dim dstData As New DataSet
        Dim dtblParam As New DataTable
        Try
            ' Rights are applied before any data loads, so the permission fields (mblnCanSave
            ' among them) are set before CmdSave_Click first checks them.
            SetRightsAndlabels1(mstrMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            SetParameters()
            ' The service reads the parameters by column name, so these names must match what the
            ' service expects. Every column is untyped, so flag values go in as their string form.
            dtblParam.Columns.Add("DEST_LOC_ID")
            dtblParam.Columns.Add("LOB_ID")
            dtblParam.Columns.Add("COM_ID")
            dtblParam.Columns.Add("LOC_ID")
            dtblParam.Columns.Add("DOC_TYPE")
            dtblParam.Columns.Add("ProdCatg")
            dtblParam.Columns.Add("AllowDecimalInQty")
            dtblParam.Columns.Add("TaxOnProductCategory")
            dtblParam.Columns.Add("InvProdCategoryRequired")
            dtblParam.Columns.Add("FsoOnOrderEntry")
            dtblParam.Columns.Add("IsPerformaInvoice")
            dtblParam.Columns.Add("CustomerCitywise")

            ' The default covers the non-SOIN path, where CustomerCitywise is never assigned and
            ' would otherwise stay null.
            dtblParam.Columns("CustomerCitywise").DefaultValue = False
            drwDataLoad = dtblParam.NewRow()
            ' "%" is sent as a destination filter, which reads as a match-any pattern.
            drwDataLoad.Item("DEST_LOC_ID") = "%"
            drwDataLoad.Item("LOB_ID") = gStrLOBCode
            drwDataLoad.Item("COM_ID") = gStrCompCode
            drwDataLoad.Item("LOC_ID") = gStrLocCode
            drwDataLoad.Item("DOC_TYPE") = mstrDocType
            drwDataLoad.Item("IsPerformaInvoice") = gstrIsProformaInvoice
            drwDataLoad.Item("AllowDecimalInQty") = gstrAllowDecimalInQty
            ' The product-category source depends on the document type: sales orders (SOIN) use
            ' the invoice product category and also send the city-wise flag. Every other type uses
            ' the general category type.
            If mstrDocType = "SOIN" Then
                drwDataLoad.Item("ProdCatg") = gstrInvProdCategory
                drwDataLoad.Item("CustomerCitywise") = gblnCustomerCitywise
            Else
                drwDataLoad.Item("ProdCatg") = gstrCategoryType
            End If
            drwDataLoad.Item("TaxOnProductCategory") = gstrTaxOnProductCategory
            drwDataLoad.Item("InvProdCategoryRequired") = gblnInvProdCategoryRequired

            dtblParam.Rows.Add(drwDataLoad)
            dstLoad.Tables.Add(dtblParam)
            ' A failure here, or one rethrown from FillCombos, lands in the Catch below and is
            ' shown as a message box, so the form still opens with whatever was bound.
            dstData = objWsOrderEntry.frmOrderEntryNew_Load(dstLoad)
            ' A detached copy of the returned "Det" table is kept in mdtOrdDetTemplate, so later
            ' changes to it do not touch the returned DataSet.
            mdtOrdDetTemplate = dstData.Tables("Det").Copy()
            FillCombos(dstData)
            ' One set of controls serves both customer orders and location transfers. The captions
            ' switch on whether the document type is SOIN.
            lblDestination.Text = IIf(mstrDocType = "SOIN", "Cust Code / Name", "Loc Code / Name")
            lblPfCustInst.Text = IIf(mstrDocType = "SOIN", "Institution", "Perfoma Cust")
            lblStnTypeTaxForm.Text = IIf(mstrDocType = "SOIN", "Tax Form", "STN Type")
            If mstrDocType = "SOIN" Then
                ' For SOIN, the cheque fields only take the order-number box's background colour
                ' when their flag is set, so they look like required entries. Otherwise their own
                ' colour is kept.
                txtchqAmt.BackColor = IIf(UCase(gstrChqAmtInOrderEntry) = "TRUE", Me.txtOrderNo.BackColor, txtchqAmt.BackColor)
                TxtChqNo.BackColor = IIf(UCase(gblnIsChequeNoVisible) = "TRUE", Me.txtOrderNo.BackColor, TxtChqNo.BackColor)
            ElseIf mstrDocType = "INST" Then
                txtchqAmt.Enabled = False
                TxtChqNo.Enabled = False
            End If
            If UCase(gstrCreditDays) = "TRUE" Then
                TxtCreditDays.Enabled = True
            Else
                TxtCreditDays.Enabled = False
            End If
            ' Clicking Cancel in code resets the controls, so the form always starts on an empty
            ' order.
            Me.InvokeOnClick(CmdCancel, EventArgs.Empty)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWsOrderEntry = Nothing

        dstLoad = Nothing
        dstData = Nothing
        dtblParam = Nothing
        drwDataLoad = Nothing
    End Sub

    ''' <summary>
    ''' Binds every lookup combo from the tables returned by the load call and builds the fixed
    ''' order-status list. Any error is rethrown as an ApplicationException that carries this form's
    ''' type name and the failing method's name.
    ''' </summary>
    Private Sub FillCombos(ByVal dstData As DataSet)

        Dim drwStatus As DataRow
        Dim objException As Exception
        Try

            ' Both customer/location combos draw on the same "ACC" table. Each bind takes its own
            ' sorted copy through ToTable, so resorting the view for the name combo leaves the
            ' code combo in code order.
            dstData.Tables("ACC").DefaultView.Sort = "ACC_CODE"
            cmbCustLocCode.DataSource = dstData.Tables("ACC").DefaultView.ToTable.Copy()
            cmbCustLocCode.DisplayMember = "ACC_CODE"
            cmbCustLocCode.ValueMember = "ACC_ID"

            ' When customers are listed city-wise, the name combo sorts on and shows the
            ' ACC_NAME_CITY column instead of ACC_NAME. Both combos keep ACC_ID as the value, so
            ' either one identifies the same account.
            dstData.Tables("ACC").DefaultView.Sort = "ACC_NAME" & IIf(gblnCustomerCitywise, "_CITY", "")
            cmbCustLocName.DataSource = dstData.Tables("ACC").DefaultView.ToTable.Copy()
            cmbCustLocName.DisplayMember = "ACC_NAME" & IIf(gblnCustomerCitywise, "_CITY", "")
            cmbCustLocName.ValueMember = "ACC_ID"

            ' The STN type / tax form table is kept as a form-level copy in mdtStnTypeTaxForm and
            ' is bound directly.
            mdtStnTypeTaxForm = dstData.Tables("StnTypeTaxForm").Copy()
            cmbStnTypeTaxForm.DataSource = mdtStnTypeTaxForm
            cmbStnTypeTaxForm.DisplayMember = "Name"
            cmbStnTypeTaxForm.ValueMember = "ID"

            ' The Institution / Proforma-customer combo is only bound when the
            ' customer-based-doctor setting is not the exact string "TRUE". Otherwise it keeps
            ' whatever data source it already has.
            If gstrCustomerBasedDoctor <> "TRUE" Then
                cmbPfCustInst.DataSource = dstData.Tables("PfCustInst")
                cmbPfCustInst.DisplayMember = "ACC_NAME"
                cmbPfCustInst.ValueMember = "ACC_ID"
            End If

            cmbProdCatg.DataSource = dstData.Tables("ProdCatg")
            cmbProdCatg.DisplayMember = "PROD_ANAL_NAME"
            cmbProdCatg.ValueMember = "PROD_ANAL_ID"
            ' The product table is only kept for sales orders. CmdSave_Click reads it to find
            ' product names for the quantity-discount warning.
            If mstrDocType = "SOIN" Then
                mdtProduct = dstData.Tables("PRODUCT").Copy()
            End If
            mdtLob = dstData.Tables("LOB").Copy()

            ' The status list is built locally with codes P, E, C and PE. It adds columns to the
            ' existing mdtStatus table, so this method assumes it runs once on that table.
            mdtStatus.TableName = "Status"
            mdtStatus.Columns.Add("StatusName")
            mdtStatus.Columns.Add("StatusID")

            drwStatus = mdtStatus.NewRow()
            drwStatus.Item("StatusName") = "Pending"
            drwStatus.Item("StatusID") = "P"
            mdtStatus.Rows.Add(drwStatus)

            drwStatus = mdtStatus.NewRow()
            drwStatus.Item("StatusName") = "Executed"
            drwStatus.Item("StatusID") = "E"
            mdtStatus.Rows.Add(drwStatus)

            drwStatus = mdtStatus.NewRow()
            drwStatus.Item("StatusName") = "Cancelled"
            drwStatus.Item("StatusID") = "C"
            mdtStatus.Rows.Add(drwStatus)

            drwStatus = mdtStatus.NewRow()
            drwStatus.Item("StatusName") = "Part Executed"
            drwStatus.Item("StatusID") = "PE"
            mdtStatus.Rows.Add(drwStatus)

            CmbStatus.DataSource = mdtStatus
            CmbStatus.DisplayMember = "StatusName"
            CmbStatus.ValueMember = "StatusID"


        Catch ex As Exception
            objException = ex
        End Try
        ' The error is rethrown outside the Try so the ApplicationException is not caught again by
        ' the block's own handler.
        If Not objException Is Nothing Then
            Throw New ApplicationException(objException.Message & vbCrLf & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        objException = Nothing
    End Sub

    ''' <summary>
    ''' Opens the scheme-status view for the selected customer. It only does anything for sales
    ''' orders; for other document types the click does nothing.
    ''' </summary>
    Private Sub cmdSchemeStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSchemeStatus.Click
        Dim objSch As FrmSchemeStatus
        Dim objException As Exception
        Try
            If mstrDocType = "SOIN" Then
                Me.Cursor = Cursors.AppStarting
                If cmbCustLocCode.SelectedItem Is Nothing Then
                    MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                    cmbCustLocCode.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                objSch = New FrmSchemeStatus
                ' The customer ID comes from the code combo's ACC_ID value, and the customer type
                ' from mstrCustTypeID, which is set elsewhere on the form.
                objSch.Customer_ID = cmbCustLocCode.SelectedValue
                objSch.Customer_Type = mstrCustTypeID
                objSch.Show()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            objException = ex
            txtInformation.Text = "ERROR : " & objException.Message
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the stock-status view for the selected customer or location, passing its state and the
    ''' products already entered in the grid.
    ''' </summary>
    Private Sub cmdStockStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStockStatus.Click
        Dim objStk As FrmSlStockStatus
        ' strProdIDIn becomes a quoted, comma-separated list for an IN-style filter. It starts
        ' with one opening quote.
        Dim strProdIDIn As String = "'"
        Dim i As Integer
        Dim objException As Exception
        Try
            Me.Cursor = Cursors.AppStarting
            If cmbCustLocCode.SelectedItem Is Nothing Then
                If mstrDocType = "SOIN" Then
                    MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                End If
                cmbCustLocCode.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            For i = 0 To dgrdOrder.RowCount() - 1
                If dgrdOrder.Rows(i).Cells("PROD_ID").Value Is Nothing OrElse IsDBNull(dgrdOrder.Rows(i).Cells("PROD_ID").Value) Then Exit For
                strProdIDIn = strProdIDIn + (dgrdOrder.Rows(i).Cells("PROD_ID").Value + "','")
            Next
            ' If no product was added, the string is still the single opening quote, so it is
            ' cleared. The stock view then gets an empty list rather than a lone quote.
            If strProdIDIn = "'" Then
                strProdIDIn = ""
            Else
                strProdIDIn = strProdIDIn & "'"
            End If

            objStk = New FrmSlStockStatus
            objStk.Customer_ID = cmbCustLocCode.SelectedValue
            objStk.Customer_Type = mstrCustTypeID
            objStk.strStateID = mstrStateID
            objStk.strProdIDIn = strProdIDIn
            objStk.Show()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            objException = ex
            txtInformation.Text = "ERROR : " & objException.Message
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the current order through the service, using the document ID held in txtOrderNo.Tag,
    ''' and shows the service's reply.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim objWsOrderEntry As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Try
            ' No is the default button, so pressing Enter does not cancel the order.
            If MsgBox("Are you sure you want to cancel this order", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                MsgBox(objWsOrderEntry.CmdDelete_Click(txtOrderNo.Tag))
            End If
            ' The form is reset whether or not the user confirmed.
            CmdCancel.PerformClick()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWsOrderEntry = Nothing

    End Sub

    ''' <summary>
    ''' Saves the order in several steps: permission and date-format checks, confirmation, header
    ''' validation, then for SOIN a dispatch-limit and scheme check. Only after that are the header
    ''' and details sent to the save service.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Both the save right and the button's enabled state are checked, so a click raised from
        ' code on a disabled button is ignored.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        If Not isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        Dim intResp As MsgBoxResult
        Dim dtbDetails As New DataTable
        Dim drwTemp As DataRow
        Dim dtbDetailsCopy As New DataTable
        Dim dstResponse As New DataSet
        Dim dstSave As New DataSet
        Dim objWsOrderEntry As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Dim dtbQtyDisc As New DataTable
        Try
            ' Choosing No discards the entry by resetting the form. Choosing Cancel leaves
            ' everything as it is.
            Select Case MsgBox("Save ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Message")
                Case MsgBoxResult.No
                    CmdCancel.PerformClick()
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes

                    ' Exit Try leaves without saving, but the cleanup after End Try still runs.
                    If Not Validate() Then Exit Try
                    ' The grid's DataSource is used as the details table. AcceptChanges marks
                    ' every row unchanged, so the tables built from it below carry plain rows.
                    dtbDetails = dgrdOrder.DataSource
                    dtbDetails.AcceptChanges()
                    dtbDetails.TableName = "DET"
                    If dtbDetails.Rows.Count = 0 Then
                        MsgBox("Please Enter Order Details")
                        Exit Try
                    End If

                    ' GetHeaderTable returns a single-row table named HDR, which is sent with
                    ' every service call below.
                    dstSave.Tables.Add(GetHeaderTable())

                    If mstrDocType = "SOIN" Then
                        ' Only these six columns go to the scheme check. The service returns them
                        ' in "DetCopy" with FREE_QTY filled in and a "Multiple" column added.
                        Dim strColumns() As String = {"PROD_ID", "QTY", "FREE_QTY", "RATE", "DEL_DATE", "NEAR_EXP"}
                        dtbDetailsCopy = dtbDetails.DefaultView.ToTable("DetCopy", False, strColumns)
                        dstSave.Tables.Add(dtbDetailsCopy)
                        dtbQtyDisc = mdtProduct.Copy

                        dstResponse = objWsOrderEntry.ValidateDispatchLimitAndGetScheme(dstSave)
                        ' A row in the returned MSG table is a dispatch-limit warning. The user
                        ' has to accept it, or the save stops.
                        If dstResponse.Tables("MSG").Rows.Count > 0 Then
                            If MsgBox(dstResponse.Tables("MSG").Rows(0).Item("MSG"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Try
                        End If

                        ' Only nonzero free quantities are copied back, so a zero from the service
                        ' leaves the grid's existing FREE_QTY untouched.
                        For Each drwTemp In dstResponse.Tables("DetCopy").Rows
                            If drwTemp.Item("FREE_QTY") <> 0 Then
                                For Each drw As DataRow In dtbDetails.Rows
                                    ' A returned line is matched to grid rows on both product and
                                    ' delivery date, so the same product on different dates is
                                    ' handled separately.
                                    If drwTemp.Item("PROD_ID") = drw.Item("PROD_ID") And drwTemp.Item("DEL_DATE") = drw.Item("DEL_DATE") Then
                                        drw.Item("FREE_QTY") = drwTemp.Item("FREE_QTY")
                                        ' A Multiple of zero means there is no quantity-discount
                                        ' step, and the check is skipped.
                                        If drwTemp.Item("Multiple") <> 0 Then
                                            ' If the quantity is not a whole number of multiples,
                                            ' the user is warned. Example: QTY 25 with Multiple 10
                                            ' leaves 5, which triggers the warning; QTY 30 leaves
                                            ' 0 and passes silently.
                                            If (drw.Item("QTY") Mod drwTemp.Item("Multiple")) <> 0 Then
                                                dtbQtyDisc.DefaultView.RowFilter = "PROD_ID = '" & drwTemp.Item("PROD_ID") & "'"
                                                Dim strQtyDisc As String = "Quantity discount is in multiples of " & drwTemp.Item("Multiple") & " For " & dtbQtyDisc.DefaultView(0).Item("PROD_NAME") & vbCrLf & " Do You Wish To Continue"
                                                If MsgBox(strQtyDisc, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Try
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                        ' The scheme-check table is taken out so that the save call receives only
                        ' HDR and the final "Det" table.
                        dstSave.Tables.Remove(dtbDetailsCopy)
                    End If
                    ' The saved details include LOB_ID and, for SOIN, the free quantities written
                    ' back above.
                    Dim strColumns1() As String = {"PROD_ID", "QTY", "FREE_QTY", "RATE", "DEL_DATE", "NEAR_EXP", "LOB_ID"}

                    dstSave.Tables.Add(dtbDetails.DefaultView.ToTable("Det", False, strColumns1))
                    ' The service's return value is shown as the save result, and the form is then
                    ' reset for a new entry.
                    MsgBox(objWsOrderEntry.CmdSave_Click(dstSave))
                    CmdCancel.PerformClick()
            End Select
        Catch ex As Exception
            ' Errors whose message contains "Order Has Been Allocated" are shown as a fixed
            ' message saying the order can no longer be edited. Every other error shows its own
            ' text.
            If ex.Message.Contains("Order Has Been Allocated") Then
                MsgBox("Cannot Edit Order. Order Has Been Allocated")
            Else
                MsgBox(ex.Message)
            End If
        End Try
        dtbDetails = Nothing
        dstSave = Nothing
        objWsOrderEntry = Nothing
        dstResponse = Nothing
        dtbQtyDisc = Nothing
    End Sub

    ''' <summary>
    ''' Builds the single-row HDR table for the save and scheme-check calls from the form controls
    ''' and session settings. Only the date and two decimal columns are typed; the rest are strings.
    ''' </summary>
    Private Function GetHeaderTable() As DataTable
        Dim dtbMaster As New DataTable
        Dim drwMaster As DataRow
        dtbMaster.TableName = "HDR"
        dtbMaster.Columns.Add("DOC_ID")
        dtbMaster.Columns.Add("USER_DOC_NO")
        dtbMaster.Columns.Add("DOC_TYPE")
        dtbMaster.Columns.Add("DOC_SUB_TYPE")
        dtbMaster.Columns.Add("LOC_ID")
        dtbMaster.Columns.Add("LOB_ID")
        dtbMaster.Columns.Add("COM_ID")
        dtbMaster.Columns.Add("DOC_DATE", Type.GetType("System.DateTime"))
        dtbMaster.Columns.Add("REF_NO")
        dtbMaster.Columns.Add("REF_DATE", Type.GetType("System.DateTime"))
        dtbMaster.Columns.Add("ACC_ID")
        dtbMaster.Columns.Add("STATE_ID")
        dtbMaster.Columns.Add("YEAR_ID")
        dtbMaster.Columns.Add("REMARKS")
        dtbMaster.Columns.Add("USER_ID")
        dtbMaster.Columns.Add("CURRENCY_ID")
        dtbMaster.Columns.Add("EXCHANGE_RATE")
        dtbMaster.Columns.Add("CUST_TYPE_ID")
        dtbMaster.Columns.Add("PROD_ANAL_ID")
        dtbMaster.Columns.Add("TAX_BASE")
        dtbMaster.Columns.Add("InstViaStk")
        dtbMaster.Columns.Add("ProdCatg")
        dtbMaster.Columns.Add("SP_PRICE")
        dtbMaster.Columns.Add("StnTypeTaxForm")
        dtbMaster.Columns.Add("PfCustInst")
        dtbMaster.Columns.Add("ChequeNo")
        dtbMaster.Columns.Add("ChequeAmount", Type.GetType("System.Decimal"))
        dtbMaster.Columns.Add("OCTROI")
        dtbMaster.Columns.Add("CASH_DISC")
        dtbMaster.Columns.Add("CASH_DISC_PER", Type.GetType("System.Decimal"))
        dtbMaster.Columns.Add("CREDIT_DAYS")

        drwMaster = dtbMaster.NewRow()
        ' The order's internal document ID is held in the order-number box's Tag, while the
        ' visible text is the user-facing number.
        drwMaster.Item("DOC_ID") = txtOrderNo.Tag

        drwMaster.Item("USER_DOC_NO") = txtOrderNo.Text

        drwMaster.Item("DOC_TYPE") = mstrDocType

        drwMaster.Item("DOC_SUB_TYPE") = mstrDocSubType

        drwMaster.Item("LOC_ID") = gStrLocCode

        drwMaster.Item("LOB_ID") = gStrLOBCode

        drwMaster.Item("COM_ID") = gStrCompCode

        drwMaster.Item("DOC_DATE") = DtpOrderDate.Value

        drwMaster.Item("REF_NO") = txtRefNo.Text
        ' An unchecked reference date is sent as 01/01/1899 instead of null, so REF_DATE always
        ' has a value.
        If DtpRefDate.Checked Then
            drwMaster.Item("REF_DATE") = DtpRefDate.Value
        Else
            drwMaster.Item("REF_DATE") = CDate("01/01/1899")
        End If
        drwMaster.Item("ACC_ID") = cmbCustLocCode.SelectedValue

        drwMaster.Item("STATE_ID") = mstrStateID

        drwMaster.Item("YEAR_ID") = gStrLOBYear

        drwMaster.Item("REMARKS") = txtRemarks.Text

        drwMaster.Item("USER_ID") = gstrUserId

        drwMaster.Item("CURRENCY_ID") = gstrCurrency

        drwMaster.Item("EXCHANGE_RATE") = gstrExchangeRate

        drwMaster.Item("CUST_TYPE_ID") = mstrCustTypeID

        ' If no product category is selected, an empty string is sent in place of a null value.
        If cmbProdCatg.SelectedValue Is Nothing Then
            drwMaster.Item("PROD_ANAL_ID") = ""
        Else
            drwMaster.Item("PROD_ANAL_ID") = cmbProdCatg.SelectedValue
        End If

        drwMaster.Item("TAX_BASE") = mstrTaxBase
        ' InstViaStk is "Y" only for a sales order that has an institution selected. Every other
        ' case sends "N".
        drwMaster.Item("InstViaStk") = "N"
        If mstrDocType = "SOIN" Then
            If Not cmbPfCustInst.SelectedItem Is Nothing Then
                drwMaster.Item("InstViaStk") = "Y"
            End If
        End If
        drwMaster.Item("ProdCatg") = gstrCategoryType
        drwMaster.Item("SP_PRICE") = IIf(Me.chkSpecialPrice.Checked, "Y", "N")
        drwMaster.Item("StnTypeTaxForm") = ""
        ' An empty string stands for no selection in both optional combos.
        If Not cmbStnTypeTaxForm.SelectedItem Is Nothing Then
            drwMaster.Item("StnTypeTaxForm") = cmbStnTypeTaxForm.SelectedValue
        End If

        drwMaster.Item("PfCustInst") = ""
        If Not cmbPfCustInst.SelectedItem Is Nothing Then
            drwMaster.Item("PfCustInst") = cmbPfCustInst.SelectedValue
        End If

        drwMaster.Item("ChequeNo") = TxtChqNo.Text
        ' Val reads the leading number in the text and gives 0 for blank or non-numeric input. So
        ' an empty cheque amount, cash discount or credit days is sent as 0.
        drwMaster.Item("ChequeAmount") = Val(txtchqAmt.Text)
        drwMaster.Item("OCTROI") = IIf(chkOctroi.Checked, "Y", "N")
        drwMaster.Item("CASH_DISC") = IIf(chkCashDisc.Checked, "Y", "N")
        drwMaster.Item("CASH_DISC_PER") = Val(txtCashDisc.Text)
        drwMaster.Item("CREDIT_DAYS") = Val(TxtCreditDays.Text)
        dtbMaster.Rows.Add(drwMaster)
        Return dtbMaster
    End Function

    ''' <summary>
    ''' Checks the header before saving: a customer or location must be chosen, a transfer must have
    ''' an STN type when any exist, and credit days must be at most 100. It returns False on the
    ''' first failure, after showing a message.
    ''' </summary>
    Private Function Validate() As Boolean
        Dim objExcept As Exception
        Validate = False
        Try

            If cmbCustLocCode.SelectedItem Is Nothing Then
                MsgBox(IIf(mstrDocType = "SOST", "Location", "Customer") & " Cannot Be Blank", MsgBoxStyle.Information, "Message")
                cmbCustLocCode.Focus()
                Exit Try
            End If
            ' For transfers (SOST), the STN type is only required when the combo has entries, so
            ' an empty list does not block the save.
            If mstrDocType = "SOST" Then
                If cmbStnTypeTaxForm.Items.Count > 0 And cmbStnTypeTaxForm.SelectedItem Is Nothing Then
                    MsgBox("please select STN type")
                    Exit Try
                End If
            End If

            ' Val turns the text into a number, so "100" passes and "101" fails. Non-numeric text
            ' counts as 0 and passes.
            If Val(TxtCreditDays.Text) >= 101 Then
                MsgBox("Credit Days Should be less than 101", MsgBoxStyle.Information, "Message")
                TxtCreditDays.Focus()
                Exit Try
            End If

            Validate = True
        Catch ex As Exception
            objExcept = ex
        End Try
        ' Unexpected errors are rethrown with the form type and method name. CmdSave_Click catches
        ' them and shows them as a message.
        If Not objExcept Is Nothing Then
            Throw New ApplicationException(objExcept.Message & vbCrLf & TypeName(Me) & ":" & objExcept.TargetSite.Name)
        End If
        objExcept = Nothing
    End Function


End Class

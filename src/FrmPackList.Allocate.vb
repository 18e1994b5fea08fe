Imports BusServices
Imports Utilities

Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form


    Private Sub CmdAllocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAllocate.Click
        ' Checks the system date format before anything else, so that no grid or combo values are
        ' read under a different date format.
        If (Not isSystemDateFormatDDMMYYYY(False)) Then Exit Sub
        Try
            If ValidateCombo() = False Then Exit Sub
            ' A grid left with only its fixed header row has no order lines, so focus goes back to
            ' the customer-name combo for a new choice.
            If Me.flxOrd.Rows = 1 Then
                MsgBox("No Data Available To Allocate.", MsgBoxStyle.Information, "Message")
                Call Me.CmbOrdCustName.Focus()
                Exit Sub
            End If
            ' Column 3 of the first order row is checked as the last transaction date. Allocation
            ' stops if ValidateLastTransactDate or ValidateCombo returns False.
            Dim strLastTransDate As String = CStr(flxOrd.TextMatrix(1, 3))
            If ValidateLastTransactDate(strLastTransDate) = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            Dim objPackList As New BusServices.bsPackList
            Dim objLoginData As New fnaLoginData
            Dim objfnaPackList As New BusServices.WsPackList.fnaPackList
            ' A transporter is optional. If the user answers Yes, the header is later sent with an
            ' empty TranId and TRNNAME.
            If Me.CmbTransport.SelectedItem Is Nothing Then
                If MsgBox("Transporter Name Not Selected ! Do You Still Wish To Continue.", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                    Me.CmbTransport.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            ' The demand-draft warning runs only for INV transactions with gblnPopupforDD set. For
            ' each grid row, the customer-name combo's source table is filtered by the selected
            ' customer's ACC_ID (col2 of the code combo) and the row's LOB in column 3. The first
            ' matching entry whose CQ_DD is "D" raises the warning. No aborts the allocation, and
            ' Yes leaves the loop, so the warning appears at most once. Example: if row 2 of rows
            ' 1 to 3 matches and the user answers Yes, row 3 is never checked.
            If TranType = "INV" And gblnPopupforDD = True Then
                Me.IntRowNo = 1
                For intCnt As Integer = Me.IntRowNo To Me.flxOrd.Rows - 1
                    Dim dvdata As New System.Data.DataTable
                    dvdata = CmbOrdCustName.SourceDataTable
                    dvdata.DefaultView.RowFilter = "ACC_ID='" & CType(cmbOrdCustCode.SelectedItem, Object).col2 & "' AND LOB_ID='" & flxOrd.TextMatrix(Me.IntRowNo, 3) & "'"
                    If dvdata.DefaultView.Count > 0 Then
                        If dvdata.DefaultView(0).Item("CQ_DD") = "D" Then
                            MsgBox("Payment mode for party is DD,hence please collect DD for Billing", MsgBoxStyle.Information, "Message")
                            If MsgBox("Do you wish to continue without collecting DD ?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                                CmbOrdCustName.Focus()
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            Else
                                Exit For
                            End If
                        End If
                    End If
                    ' IntRowNo, not intCnt, is the row index used in the filter above, so it must
                    ' step forward with the loop.
                    Me.IntRowNo += 1
                Next
            End If
            ' OkCancel plus AbortRetryIgnore add up to the Yes/No/Cancel button set, which is why
            ' the cases below test vbYes, vbNo and vbCancel.
            Select Case MsgBox("Allocate?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Message")
                ' Cancel leaves the grid and selections untouched, so the user can edit and
                ' allocate again.
                Case vbCancel
                    objPackList = Nothing
                    objLoginData = Nothing
                    objfnaPackList = Nothing
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Case vbYes
                    ' Any value still in the floating editor is written into column 23 of the
                    ' current grid row first, so the table built next includes the last edit.
                    If TxtValue.Text <> "" Then
                        Me.TxtValue.Visible = False
                        flxOrd.TextMatrix(flxOrd.Row, 23) = TxtValue.Text
                    End If
                    ' GetDataSet adds the Details table to this new DataSet. A fresh DataSet is
                    ' needed on every run, because adding a second table named Details would
                    ' throw.
                    objfnaPackList.FlxOrd = New DataSet
                    GetDataSet(objfnaPackList.FlxOrd)
                    ' The refresh handler runs between building the table and allocating.
                    ' Allocation continues only if bln_RefreshValue is True afterwards. The cursor
                    ' is set again because the refresh handler runs in between.
                    Call CmdRefresh_Click(sender, e)
                    Me.Cursor = Cursors.AppStarting
                    If bln_RefreshValue = True Then
                        ' ErrorMessage is checked before and after InsertDS_FlxOrd, so an error
                        ' already held by the service object stops the allocation before any
                        ' header data is set.
                        If objfnaPackList.ErrorMessage <> "" Then
                            MsgBox(objfnaPackList.ErrorMessage, MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                        InsertDS_FlxOrd(objfnaPackList.FlxOrd, "")

                        If objfnaPackList.ErrorMessage <> "" Then
                            MsgBox(objfnaPackList.ErrorMessage, MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        Else
                            ' Under the INV column layout set up in Fill_LocationName, the code
                            ' combo's col2 is ACC_ID, col3 is CUST_TYPE_ID and col4 is TAX_BASE.
                            ' The same ACC_ID fills both ACC_ID and CUSTID. The order combo
                            ' supplies its first four columns in turn.
                            With objfnaPackList
                                .ACC_ID = CType(Me.cmbOrdCustCode.SelectedItem, Object).col2
                                .TRANSTYPE = TranType
                                .SUBTRANSTYPE = gstrSubTranType
                                .CUSTID = CType(Me.cmbOrdCustCode.SelectedItem, Object).col2
                                .CUSTTYPE = CType(Me.cmbOrdCustCode.SelectedItem, Object).col3
                                .OrdCustId = CType(Me.CmbOrderNo.SelectedItem, Object).col1
                                .DocDate = CType(Me.CmbOrderNo.SelectedItem, Object).col2
                                .COMDOCID = CType(Me.CmbOrderNo.SelectedItem, Object).col3
                                .INST_ID = CType(Me.CmbOrderNo.SelectedItem, Object).col4
                                .StrTaxBase = CType(Me.cmbOrdCustCode.SelectedItem, Object).col4
                                .ReasonCodeTag = strReasonCodeTag
                                ' Val reads only the leading number in the label, so a blank or
                                ' non-numeric label gives 0, and "1200.50 Rs" gives 1200.5.
                                .CHQ_AMT = Val(Me.lblChqAmt.Text)
                                .BillToAgency = Me.chkBilltoAgency.Checked
                                ' A transporter entry whose name column (col1) is blank is treated
                                ' the same as no selection. Otherwise col2 supplies the id.
                                If Me.CmbTransport.SelectedItem IsNot Nothing Then
                                    If CType(Me.CmbTransport.SelectedItem, Object).col1 = "" Then
                                        .TranId = ""
                                        .TRNNAME = ""
                                    Else
                                        .TranId = CType(Me.CmbTransport.SelectedItem, Object).col2
                                        .TRNNAME = CType(Me.CmbTransport.SelectedItem, Object).col1
                                    End If
                                Else
                                    .TranId = ""
                                    .TRNNAME = ""
                                End If
                            End With
                            With objLoginData
                                .CompCode = gStrCompCode
                                .LocCode = gStrLocCode
                                .LOB = gStrLOBCode
                                .LogDate = gStrLoginDate
                                .LogYear = gStrLOBYear
                                .UserId = gstrUserId
                            End With
                            ' The service receives the names of the rate and least-price settings
                            ' as literal strings, not their values.
                            objPackList.gstrRate = "gstrSTNRate"
                            objPackList.gstrLeastPrice = "gstrLeastPriceForSTN"
                            objPackList.TRANTYPE = TranType
                            objPackList.StrTranSubType = gstrSubTranType
                            objfnaPackList.StrRateType = Me.StrRateType
                            Me.Cursor = Cursors.AppStarting
                            ' ProductToProductScheme runs first and sets up
                            ' ObjFrmInvoiceFreeProduct. Its blnConvertToPacklist flag decides
                            ' whether the service allocates, and its dsFreeProductDetails is
                            ' passed along. When the flag is False nothing is allocated here, yet
                            ' the code below still clears the screen if ErrorMessage is empty.
                            ProductToProductScheme(objfnaPackList, objLoginData, gstrFilePath_IbisParameter)
                            If ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True Then
                                objPackList.CmdAllocate_Click(objfnaPackList, objLoginData, gstrFilePath_IbisParameter, ObjFrmInvoiceFreeProduct.dsFreeProductDetails, gstrCurrency, gstrExchangeRate)
                            End If
                            ' On success, any DisplayMessage from the service is shown. The screen
                            ' is then cleared and the customer lists are reloaded for the next
                            ' packing list.
                            If objfnaPackList.ErrorMessage = "" Then
                                If Not objfnaPackList.DisplayMessage = "" Then
                                    MsgBox(objfnaPackList.DisplayMessage, MsgBoxStyle.Information, "Message")
                                End If
                                Call ClearScreen()
                                Dim objWSLData As New BusServices.WsPackList.fnaLoginData
                                With objWSLData
                                    .CompCode = gStrCompCode
                                    .LocCode = gStrLocCode
                                    .LOB = gStrLOBCode
                                    .LogDate = gStrLoginDate
                                    .LogYear = gStrLOBYear
                                    .UserId = gstrUserId
                                End With
                                objfnaPackList.ErrorMessage = ""
                                objfnaPackList.DisplayMessage = ""
                                Call Fill_LocationName()
                            Else
                                ' On failure the grid and selections are kept, so the user can see
                                ' what was being allocated.
                                MsgBox(objfnaPackList.ErrorMessage, MsgBoxStyle.Critical, "Message")
                                Me.Cursor = Cursors.Default
                            End If

                            ' Both buttons are disabled after either outcome, so another
                            ' allocation needs them to be enabled again elsewhere.
                            Me.CmdAllocate.Enabled = False
                            Me.CmdRefresh.Enabled = False
                        End If
                    End If
                ' No drops the current work without allocating, leaving the form as it would be
                ' after a successful allocation.
                Case vbNo
                    Call ClearScreen()
                    Dim objWSLData As New BusServices.WsPackList.fnaLoginData
                    With objWSLData
                        .CompCode = gStrCompCode
                        .LocCode = gStrLocCode
                        .LOB = gStrLOBCode
                        .LogDate = gStrLoginDate
                        .LogYear = gStrLOBYear
                        .UserId = gstrUserId
                    End With
                    objfnaPackList.ErrorMessage = ""
                    objfnaPackList.DisplayMessage = ""
                    Call Fill_LocationName()
                    objPackList = Nothing
                    objLoginData = Nothing
                    objfnaPackList = Nothing
                    Me.Cursor = Cursors.Default
                    Exit Sub
            End Select
            objPackList = Nothing
            objLoginData = Nothing
            objfnaPackList = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the order customer-name and customer-code combos from bsPackList.FillLocCodeName for
    ''' the current company, location, login date and transaction types.
    ''' </summary>
    Private Sub Fill_LocationName()
        Dim dsLocPrd As New DataSet
        Dim objUtilities As New Utilities.Utilities
        Dim objPackList As New BusServices.bsPackList
        Try
            ' The name combo is emptied before the fetch, so it stays empty when the service
            ' returns Nothing.
            Me.CmbOrdCustName.Text = ""
            Me.CmbOrdCustName.Items.Clear()
            dsLocPrd = objPackList.FillLocCodeName(gStrCompCode, gStrLocCode, gStrLoginDate, Me.TranType, gstrDocType, gstrSubTranType, "")
            ' A Nothing result leaves both combos unfilled and skips the cleanup lines at the end
            ' of the method.
            If IsNothing(dsLocPrd) Then Exit Sub
            With objUtilities
                ' For STN the combos carry ACC_NAME, ACC_ID, TAX_BASE and ACC_CODE. Any TranType
                ' other than STN or INV leaves both combos empty.
                If TranType = "STN" Then
                    .Fill_IBISCombo(CType(CmbOrdCustName, Object), dsLocPrd, New String() {"ACC_NAME", "ACC_ID", "TAX_BASE", "ACC_CODE"})
                    ' The code combo is filled from a sorted copy made by DefaultView.ToTable, so
                    ' it lists entries in ACC_CODE order. The name combo keeps the order the
                    ' service returned.
                    dsLocPrd.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CType(cmbOrdCustCode, Object), dsLocPrd.Tables(0).DefaultView.ToTable, New String() {"ACC_CODE", "ACC_ID", "TAX_BASE", "ACC_NAME"})
                ElseIf TranType = "INV" Then
                    ' For INV the dropdown is widened to 400 and the zero column widths hide
                    ' ACC_ID, CUST_TYPE_ID and TAX_BASE. CmdAllocate reads those hidden values as
                    ' col2 to col4.
                    CmbOrdCustName.DropDownWidth = 400
                    CmbOrdCustName.ColumnWidth = "400;0;0;0"
                    .Fill_IBISCombo(CType(CmbOrdCustName, Object), dsLocPrd, New String() {"ACC_NAME", "ACC_ID", "CUST_TYPE_ID", "TAX_BASE"})
                    dsLocPrd.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CType(cmbOrdCustCode, Object), dsLocPrd.Tables(0).DefaultView.ToTable, New String() {"ACC_CODE", "ACC_ID", "CUST_TYPE_ID", "TAX_BASE"})
                End If
            End With
        Catch ex As Exception
            ' Errors are rethrown with this form's type name and the name of the method where the
            ' exception arose, which can be inside the service call.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        objPackList = Nothing
        objUtilities = Nothing
        dsLocPrd = Nothing
    End Sub
#Region "Clear screen"
    ''' <summary>
    ''' Resets the form for a new packing list. The grids keep only their header row, and the
    ''' packing-list and order-number combos lose their items.
    ''' </summary>
    Private Sub ClearScreen()
        Try
            Me.flxOrd.Rows = 1
            Me.flxPendingOrders.Rows = 1
            Me.cmbPklCustName.Text = ""
            Me.cmbPklCustcode.Text = ""
            Me.cmbPklCustName.Items.Clear()
            Me.cmbPklCustcode.Items.Clear()
            Me.cmbPklCustName.SelectedIndex = -1
            Me.cmbPklCustcode.SelectedIndex = -1
            Me.CmbPklNo.Text = ""
            Me.CmbPklNo.Items.Clear()
            Me.CmbOrderNo.Text = ""
            ' The order customer combos lose only their text and selection, not their items.
            ' Callers reload them through Fill_LocationName.
            Me.CmbOrdCustName.Text = ""
            Me.cmbOrdCustCode.Text = ""
            Me.CmbOrdCustName.SelectedIndex = -1
            Me.cmbOrdCustCode.SelectedIndex = -1
            Me.CmbOrderNo.Items.Clear()
            ' Clearing the transporter makes the next allocation ask again about a missing
            ' transporter.
            Me.CmbTransport.SelectedIndex = -1
            Me.CmbTransport.Text = ""
            Me.chkBilltoAgency.Checked = False
        Catch ex As Exception
            ' Any failure is rethrown with this form's type name, and CmdAllocate_Click's handler
            ' shows it.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Works by adding a Details table to the caller's dataset rather than building a new one.
    ''' CmdAllocate_Click uses the dataset it passed in and ignores the return value.
    ''' </summary>
    Public Function GetDataSet(ByVal gridDS As System.Data.DataSet) As System.Data.DataSet
        Try
            ' Tables.Add throws if a table named Details already exists, so gridDS must not have
            ' one yet.
            Dim dtgrid As System.Data.DataTable = gridDS.Tables.Add("Details")
            ' Each column gets a default, "" for text and 0 for numbers, so rows added with only
            ' some values filled hold no DBNull in these columns.
            dtgrid.Columns.Add("FirstCol", System.Type.GetType("System.String"))
            dtgrid.Columns("FirstCol").DefaultValue = ""
            dtgrid.Columns.Add("Com_Doc_ID", System.Type.GetType("System.String"))
            dtgrid.Columns("Com_Doc_ID").DefaultValue = ""
            dtgrid.Columns.Add("DocId", System.Type.GetType("System.String"))
            dtgrid.Columns("DocId").DefaultValue = ""
            dtgrid.Columns.Add("LobId", System.Type.GetType("System.String"))
            dtgrid.Columns("LobId").DefaultValue = ""
            dtgrid.Columns.Add("LobName", System.Type.GetType("System.String"))
            dtgrid.Columns("LobName").DefaultValue = ""
            dtgrid.Columns.Add("ProdId", System.Type.GetType("System.String"))
            dtgrid.Columns("ProdId").DefaultValue = ""
            dtgrid.Columns.Add("freeProdID", System.Type.GetType("System.String"))
            dtgrid.Columns("freeProdID").DefaultValue = ""
            dtgrid.Columns.Add("ProdCode", System.Type.GetType("System.String"))
            dtgrid.Columns("ProdCode").DefaultValue = ""
            dtgrid.Columns.Add("ProdName", System.Type.GetType("System.String"))
            dtgrid.Columns("ProdName").DefaultValue = ""
            dtgrid.Columns.Add("BatchId", System.Type.GetType("System.String"))
            dtgrid.Columns("BatchId").DefaultValue = ""
            dtgrid.Columns.Add("UOM", System.Type.GetType("System.String"))
            dtgrid.Columns("UOM").DefaultValue = ""
            dtgrid.Columns.Add("MfgDate", System.Type.GetType("System.String"))
            dtgrid.Columns("MfgDate").DefaultValue = ""
            dtgrid.Columns.Add("ExpDate", System.Type.GetType("System.String"))
            dtgrid.Columns("ExpDate").DefaultValue = ""
            dtgrid.Columns.Add("ExpDateNew", System.Type.GetType("System.String"))
            dtgrid.Columns("ExpDateNew").DefaultValue = ""
            dtgrid.Columns.Add("DelDate", System.Type.GetType("System.String"))
            dtgrid.Columns("DelDate").DefaultValue = ""
            dtgrid.Columns.Add("MRP", System.Type.GetType("System.String"))
            dtgrid.Columns("MRP").DefaultValue = ""
            dtgrid.Columns.Add("Rate", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate").DefaultValue = ""
            dtgrid.Columns.Add("Rate1", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate1").DefaultValue = ""
            ' Ordered, reference and available quantities are Double, while free and total
            ' allocated quantities are Int32. AlocQty is kept as text.
            dtgrid.Columns.Add("OrdQty", System.Type.GetType("System.Double"))
            dtgrid.Columns("OrdQty").DefaultValue = 0
            dtgrid.Columns.Add("OrdRefQty", System.Type.GetType("System.Double"))
            dtgrid.Columns("OrdRefQty").DefaultValue = 0
            dtgrid.Columns.Add("AvlQty", System.Type.GetType(" System.Double"))
            dtgrid.Columns("AvlQty").DefaultValue = 0
            dtgrid.Columns.Add("FreeQty", System.Type.GetType("System.Int32"))
            dtgrid.Columns("FreeQty").DefaultValue = 0
            dtgrid.Columns.Add("FREEProdQty", System.Type.GetType("System.Int32"))
            dtgrid.Columns("FREEProdQty").DefaultValue = 0
            dtgrid.Columns.Add("AlocQty", System.Type.GetType("System.String"))
            dtgrid.Columns("AlocQty").DefaultValue = ""
            dtgrid.Columns.Add("ToTAlocQty", System.Type.GetType("System.Int32"))
            dtgrid.Columns("ToTAlocQty").DefaultValue = 0
            dtgrid.Columns.Add("GracePeriod", System.Type.GetType("System.String"))
            dtgrid.Columns("GracePeriod").DefaultValue = ""
            dtgrid.Columns.Add("DiscRate", System.Type.GetType("System.String"))
            dtgrid.Columns("DiscRate").DefaultValue = ""
            dtgrid.Columns.Add("DiscPrice", System.Type.GetType("System.String"))
            dtgrid.Columns("DiscPrice").DefaultValue = ""
            dtgrid.Columns.Add("InstSpPrice", System.Type.GetType("System.String"))
            dtgrid.Columns("InstSpPrice").DefaultValue = ""
            dtgrid.Columns.Add("isNearExpiry", System.Type.GetType("System.String"))
            dtgrid.Columns("isNearExpiry").DefaultValue = ""
            dtgrid.Columns.Add("SchemeSpPrice", System.Type.GetType("System.String"))
            dtgrid.Columns("SchemeSpPrice").DefaultValue = ""
            dtgrid.Columns.Add("SchemeNo", System.Type.GetType("System.String"))
            dtgrid.Columns("SchemeNo").DefaultValue = ""
            dtgrid.Columns.Add("SchemeType", System.Type.GetType("System.String"))
            dtgrid.Columns("SchemeType").DefaultValue = ""
            dtgrid.Columns.Add("UCP", System.Type.GetType("System.String"))
            dtgrid.Columns("UCP").DefaultValue = ""
            dtgrid.Columns.Add("ISUCP", System.Type.GetType("System.String"))
            dtgrid.Columns("ISUCP").DefaultValue = ""
            dtgrid.Columns.Add("TaxRate", System.Type.GetType("System.String"))
            dtgrid.Columns("TaxRate").DefaultValue = ""
            dtgrid.Columns.Add("OctRate", System.Type.GetType("System.String"))
            dtgrid.Columns("OctRate").DefaultValue = ""
            dtgrid.Columns.Add("ISTpg", System.Type.GetType("System.String"))
            dtgrid.Columns("ISTpg").DefaultValue = ""
            dtgrid.Columns.Add("Rate2", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate2").DefaultValue = ""
            dtgrid.Columns.Add("Rate3", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate3").DefaultValue = ""
            dtgrid.Columns.Add("Rate4", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate4").DefaultValue = ""
            dtgrid.Columns.Add("Rate5", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate5").DefaultValue = ""
            dtgrid.Columns.Add("Rate6", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate6").DefaultValue = ""
            dtgrid.Columns.Add("Rate7", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate7").DefaultValue = ""
            dtgrid.Columns.Add("Rate8", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate8").DefaultValue = ""
            dtgrid.Columns.Add("Rate9", System.Type.GetType("System.String"))
            dtgrid.Columns("Rate9").DefaultValue = ""
            dtgrid.Columns.Add("NRP", System.Type.GetType("System.String"))
            dtgrid.Columns("NRP").DefaultValue = ""
            dtgrid.Columns.Add("UED", System.Type.GetType("System.String"))
            dtgrid.Columns("UED").DefaultValue = ""
            dtgrid.Columns.Add("TRF", System.Type.GetType("System.String"))
            dtgrid.Columns("TRF").DefaultValue = ""
            dtgrid.Columns.Add("IfNearExpAll", System.Type.GetType("System.String"))
            dtgrid.Columns("IfNearExpAll").DefaultValue = ""
            dtgrid.Columns.Add("stnFreeQty", System.Type.GetType("System.Int32"))
            dtgrid.Columns("stnFreeQty").DefaultValue = 0
            dtgrid.Columns.Add("IfSpPrice", System.Type.GetType("System.String"))
            dtgrid.Columns("IfSpPrice").DefaultValue = ""
            dtgrid.Columns.Add("STCK_MARGIN", System.Type.GetType("System.Int32"))
            dtgrid.Columns("STCK_MARGIN").DefaultValue = 0
            dtgrid.Columns.Add("SP_DISC", System.Type.GetType("System.String"))
            dtgrid.Columns("SP_DISC").DefaultValue = 0
            ' Seq_Id is the only column added without a default.
            dtgrid.Columns.Add("Seq_Id", System.Type.GetType("System.String"))
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Hides the floating quantity editor so it does not stay over a cell that has scrolled out of
    ''' view.
    ''' </summary>
    Private Sub flxOrd_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TxtValue.Visible = False
    End Sub
    Private Sub TxtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValue.KeyPress
        ' Non-digit keys are filtered first. The setting then decides whether a decimal point is
        ' allowed.
        ModGlobal.AllowNumbersOnly(e)
        ' UCase makes the setting case-insensitive, so "true" and "True" also allow decimals. In
        ' that mode the value is limited to 99999999 with at most two decimal places.
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtValue.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub


    ''' <summary>
    ''' Pressing Delete in the packing-list customer-name combo clears both the text and the
    ''' selection of the order customer-name combo.
    ''' </summary>
    Private Sub cmbPklCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbPklCustName.KeyDown
        If e.KeyCode = Keys.Delete Then
            CmbOrdCustName.Text = ""
            CmbOrdCustName.SelectedIndex = -1
        End If
    End Sub

End Class

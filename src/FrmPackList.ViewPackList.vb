Imports BusServices.WsPackList


Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
#End Region

#Region "Events"
    ''' <summary>
    ''' Handles a customer picked by name on the invoice tab. It syncs the code combo, then loads
    ''' that customer's open packing lists into CmbPklNo. The document type depends on TranType: STN
    ''' uses SOST; INV uses SOCM when gstrSubTranType is CM and SOIN otherwise. Clearing the name
    ''' clears both the packing-list combo and the code combo.
    ''' </summary>
    Private Sub cmbPklCustName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPklCustName.SelectedIndexChanged
        Try
            Dim WOB As BusServices.bsPackList
            Dim LoginData As BusServices.WsPackList.fnaLoginData
            Dim DSCustCode As DataSet
            Dim util As Utilities.Utilities
            Me.Cursor = Cursors.AppStarting

            ' Dropping the grid to its header row clears the previous list's items, so stale lines
            ' never sit beside a new customer.
            flxPendingOrders.Rows = 1
            WOB = New BusServices.bsPackList
            util = New Utilities.Utilities
            LoginData = New BusServices.WsPackList.fnaLoginData
            ' Only CompCode and LocCode from this login block are passed to FillCmbPklNo below.
            With LoginData
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .UserId = gstrUserId
                .LogYear = gStrLOBYear
            End With
            If Not cmbPklCustName.SelectedItem Is Nothing Then
                If cmbPklCustName.SelectedItem.col1 <> "" Then
                    ' Reads ACC_CODE by the name combo's SelectedIndex, so this depends on the
                    ' combo's items being in the same order as the rows of its SourceDataTable.
                    cmbPklCustcode.Text = cmbPklCustName.SourceDataTable.Rows(cmbPklCustName.SelectedIndex)("ACC_CODE")
                    If TranType = "STN" Then
                        ' The customer id passed is col2 of the code combo, which lines up with
                        ' ACC_ID in the field list used to fill cmbPklCustcode on tab change.
                        DSCustCode = WOB.FillCmbPklNo(LoginData.CompCode, LoginData.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOST", gstrSubTranType)
                    ElseIf TranType = "INV" Then
                        If gstrSubTranType = "CM" Then
                            DSCustCode = WOB.FillCmbPklNo(LoginData.CompCode, LoginData.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOCM", gstrSubTranType)
                        Else
                            DSCustCode = WOB.FillCmbPklNo(LoginData.CompCode, LoginData.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOIN", gstrSubTranType)
                        End If
                    End If

                    CmbPklNo.Items.Clear()
                    ' The field order decides the combo columns, so DOC_ID ends up as col3, the
                    ' value CmdViewPkl_Click sends to OpenPacklist.
                    Dim strfldInfo() As String = {"DOC_NO", "DOC_DATE", "DOC_ID", ""}
                    util.Fill_IBISCombo(CmbPklNo, DSCustCode, strfldInfo)
                End If
            Else
                CmbPklNo.Items.Clear()
                cmbPklCustcode.Text = ""
                cmbPklCustcode.SelectedIndex = -1
            End If

            LoginData = Nothing
            util = Nothing
            WOB = Nothing
            DSCustCode = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Switching tabs resets the other workflow. The order tab gets an empty order combo and grid.
    ''' The invoice tab reloads its customer list and blanks the packing-list selection, the value
    ''' and the buttons.
    ''' </summary>
    Private Sub sstab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sstab.SelectedIndexChanged

        Try
            Me.Cursor = Cursors.AppStarting
            ' SelectedTab is compared by reference against the two tab page fields.
            If sstab.SelectedTab Is OrderPackList Then
                Dim objBSOrder As New BusServices.bsPackList
                Dim LoginData As New BusServices.WsPackList.fnaLoginData
                With LoginData
                    .CompCode = gStrCompCode
                    .LocCode = gStrLocCode
                    .LOB = gStrLOBCode
                    .LogDate = gStrLoginDate
                    .LogYear = gStrLOBYear
                    .UserId = gstrUserId
                End With
                With objBSOrder
                    .TRANTYPE = TranType
                    .StrTranSubType = gstrSubTranType
                    Fill_LocationName()
                End With
                CmbOrderNo.Items.Clear()
                CmbOrderNo.Text = ""
                CmbOrderNo.SelectedIndex = -1
                ' Rows = 1 keeps only the header row of flxOrd.
                flxOrd.Rows = 1
                TxtValue.Visible = False
            ElseIf sstab.SelectedTab Is PackListInvoice Then
                Dim dsPkl As New DataSet
                Dim util As New Utilities.Utilities
                Dim objBsSO As New BusServices.bsPackList
                If TranType = "INV" Then
                    If gstrSubTranType = "CM" Then
                        ' The customer list uses PL-prefixed codes, matching the SO-prefixed
                        ' document codes chosen per customer: PLCM/SOCM for CM, PLIN/SOIN for
                        ' other INV, PLST/SOST for STN.
                        dsPkl = objBsSO.FillCmbPklCustomer(gStrCompCode, gStrLocCode, TranType, "PLCM", gstrSubTranType)
                    Else
                        dsPkl = objBsSO.FillCmbPklCustomer(gStrCompCode, gStrLocCode, TranType, "PLIN", gstrSubTranType)
                    End If
                ElseIf TranType = "STN" Then
                    ' For STN the sub-type argument is always the literal PS, not gstrSubTranType.
                    dsPkl = objBsSO.FillCmbPklCustomer(gStrCompCode, gStrLocCode, TranType, "PLST", "PS")
                End If

                With util
                    If TranType = "STN" Then
                        cmbPklCustName.ColumnWidth = "300;0;0;100"
                        Dim StrFldInfoCustName() As String = {"ACC_NAME", "ACC_ID", "TAX_BASE", "ACC_CODE"}
                        Dim StrFldInfoCustCode() As String = {"ACC_CODE", "ACC_ID", "TAX_BASE", "ACC_NAME"}

                        .Fill_IBISCombo(cmbPklCustName, dsPkl, StrFldInfoCustName)
                        ' The code combo is filled from a copy of the same rows sorted by
                        ' ACC_CODE, so it lists by code while the name combo keeps the dataset's
                        ' order.
                        dsPkl.Tables(0).DefaultView.Sort = "ACC_CODE"
                        .Fill_IBISCombo(cmbPklCustcode, dsPkl.Tables(0).DefaultView.ToTable, StrFldInfoCustCode)
                    ElseIf TranType = "INV" Then

                        cmbPklCustName.ColumnWidth = "300;100;0;0"
                        cmbPklCustName.DropDownWidth = 400
                        Dim StrFldInfoCustName() As String = {"ACC_NAME", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}

                        Dim StrFldInfoCustCode() As String = {"ACC_CODE", "ACC_ID", "TAX_BASE", "CUST_TYPE_ID"}
                        .Fill_IBISCombo(cmbPklCustName, dsPkl, StrFldInfoCustName)
                        dsPkl.Tables(0).DefaultView.Sort = "ACC_CODE"
                        .Fill_IBISCombo(cmbPklCustcode, dsPkl.Tables(0).DefaultView.ToTable, StrFldInfoCustCode)
                    End If


                End With

                CmbPklNo.Items.Clear()
                flxPendingOrders.Rows = 1
                util = Nothing
                objBsSO = Nothing
                dsPkl = Nothing
                ' The invoice and cancel buttons stay off until a packing list is opened with
                ' CmdViewPkl.
                LblValue.Text = "0.00"
                cmbPklCustName.Text = ""
                CmbPklNo.Text = ""
                CmdInvoice.Enabled = False
                CmdViewPkl.Enabled = False
                CmdCancelPkL.Enabled = False
            End If

            Me.Cursor = Cursors.Default
        Catch Excel As Exception
            MsgBox(Excel.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Opens the chosen packing list and shows its lines and total. If no rows come back, the grid
    ''' and value from before are left as they were. Either way, invoice and cancel are then enabled
    ''' only when mblnCanSave is True.
    ''' </summary>
    Private Sub CmdViewPkl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdViewPkl.Click
        Dim blnSave As Boolean = True
        Try
            Me.Cursor = Cursors.AppStarting
            Dim WOB As New BusServices.bsPackList
            Dim dsOrd As DataSet
            ' Errors from Add_DSPendFlxGrd arrive here as ApplicationException and are shown by
            ' the MsgBox below.
            dsOrd = WOB.OpenPacklist(CmbPklNo.SelectedItem.col3, "")
            If dsOrd.Tables(0).Rows.Count > 0 Then
                LblValue.Text = "0.00"
                Add_DSPendFlxGrd(dsOrd)
            End If
            CmdInvoice.Enabled = blnSave And mblnCanSave
            CmdCancelPkL.Enabled = blnSave And mblnCanSave
            WOB = Nothing
            dsOrd = Nothing
            Me.Cursor = Cursors.Default
        Catch Excel As Exception
            MsgBox(Excel.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
   
#Region "CreateFlxGrd_DS Function"
    ''' <summary>
    ''' Rebuilds flxPendingOrders from the first table, one grid row per data row, starting at grid
    ''' row 1 under the header. It also computes the shipper count per line and sums the net value
    ''' into LblValue. The column layout is: 1 SEQ_ID, 2 LOB_ID, 3 PROD_ID, 4 PROD_CODE, 5
    ''' PROD_NAME, 6 BATCH_ID, 7 EXP_DATE, 8 Qty, 9 FREE_QTY, 10 shippers, 11 Rate, 12 DISC_RATE.
    ''' Add_PendFlxGrd_DS reads back by the same layout.
    ''' </summary>
    Private Sub Add_DSPendFlxGrd(ByVal DSTemp As DataSet)

        Dim tmpSubTotal As Double
        Dim dblSubTotal As Double
        Try
            flxPendingOrders.Rows = 1
            ' The loop counter is the form-level IntRowNo, shared with Add_PendFlxGrd_DS. Data row
            ' IntRowNo - 1 fills grid row IntRowNo.
            For IntRowNo = 1 To DSTemp.Tables(0).Rows.Count
                flxPendingOrders.Rows = flxPendingOrders.Rows + 1
                flxPendingOrders.Row = flxPendingOrders.Rows - 1

                flxPendingOrders.TextMatrix(IntRowNo, 3) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PROD_ID").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 4) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PROD_CODE").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 5) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PROD_NAME").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 6) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("BATCH_ID").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 12) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("DISC_RATE").ToString
                ' A DBNull expiry converts to an empty string and leaves the cell blank. Otherwise
                ' CDate parses it, and the cell shows it as text in the current culture's date
                ' format.
                If DSTemp.Tables(0).Rows(IntRowNo - 1).Item("EXP_DATE").ToString = "" Then
                    flxPendingOrders.TextMatrix(IntRowNo, 7) = ""

                Else
                    flxPendingOrders.TextMatrix(IntRowNo, 7) = CDate(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("EXP_DATE"))

                End If
                flxPendingOrders.TextMatrix(IntRowNo, 9) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("FREE_QTY").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 2) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("LOB_ID").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 8) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Qty").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 11) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Rate").ToString
                flxPendingOrders.TextMatrix(IntRowNo, 1) = DSTemp.Tables(0).Rows(IntRowNo - 1).Item("SEQ_ID").ToString
                Dim dblShippers As Double
                ' The shipper count has four cases. Missing both factors gives QTY rounded. Only
                ' PACKS_PER_CARTON gives QTY / packs, e.g. 250 / 10 = 25.
                If IsDBNull(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")) Then
                    dblShippers = 1
                    If IsDBNull(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON")) Then
                        flxPendingOrders.TextMatrix(IntRowNo, 10) = Math.Round(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("QTY")) / 1 * dblShippers)
                    Else
                        flxPendingOrders.TextMatrix(IntRowNo, 10) = Math.Round(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("QTY")) / IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON"))) * dblShippers)
                    End If
                Else
                    If IsDBNull(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON")) Then
                        flxPendingOrders.TextMatrix(IntRowNo, 10) = Math.Round(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("QTY")) / (1 * IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")))))
                    ElseIf UCase(gstrExciseInvoice) = "FALSE" Then
                        flxPendingOrders.TextMatrix(IntRowNo, 10) = Math.Round(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("QTY")) / (IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON"))) * IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")))))
                    Else
                        flxPendingOrders.TextMatrix(IntRowNo, 10) = Math.Ceiling(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("QTY")) / (IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("PACKS_PER_CARTON"))) * IIf(Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")) = 0, 1, Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("CARTON_PER_SHIPPER")))))
                    End If
                End If

                ' The net line value is (Qty - FREE_QTY) * Rate less DISC_RATE percent of that
                ' amount. Example: Qty 12, free 2, rate 50, discount 10 gives 500 - 50 = 450. Free
                ' units are never charged.
                tmpSubTotal = ((Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Qty")) - Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("FREE_QTY"))) * (Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Rate")))) - ((Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Qty")) - Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("FREE_QTY"))) * (Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("Rate"))) * Val(DSTemp.Tables(0).Rows(IntRowNo - 1).Item("DISC_RATE"))) / 100

                dblSubTotal = dblSubTotal + tmpSubTotal

                ' Rows flagged ISUCP = Y get their batch cell (column 6) shaded. The current Row
                ' and Col must be set first because CellBackColor applies to the current cell.
                If DSTemp.Tables(0).Rows(IntRowNo - 1).Item("ISUCP").ToString = "Y" Then
                    flxPendingOrders.Row = IntRowNo
                    flxPendingOrders.Col = 6
                    flxPendingOrders.CellBackColor = System.Drawing.Color.Bisque
                End If
            Next
            ' FormatNumber adds thousands separators, e.g. 1234.5 becomes 1,234.50, and the
            ' Replace strips commas to leave 1234.50.
            LblValue.Text = FormatNumber(dblSubTotal, 2)
            LblValue.Text = Replace(LblValue.Text, ",", "")
        Catch Excep As Exception
            Me.Cursor = Cursors.Default
            ' Rethrows with the form's type name and the failing method name added, leaving the
            ' message box to the calling event handler.
            Throw New System.ApplicationException(Excep.Message & vbCrLf & TypeName(Me) & ":" & Excep.TargetSite.Name)
        End Try
    End Sub
#End Region
#Region "Add_ReqFlxGrd_DS Function"
    ''' <summary>
    ''' Copies grid lines back into DSGrid's first table and returns the same DataSet. That table
    ''' must already have the ProdID, ProdCODE, ProdName, BatchID, DiscPerc, exp_date, FreeQty,
    ''' LOB_ID, Qty, Rate, SeqID and Shippers columns. Cell text goes into each column as a string,
    ''' so conversion follows each column's type.
    ''' </summary>
    Private Function Add_PendFlxGrd_DS(ByVal DSGrid As DataSet) As DataSet
        Try
            Dim drow As DataRow
            ' The loop starts at row 1 to skip the header and reuses the shared IntRowNo counter.
            For IntRowNo = 1 To flxPendingOrders.Rows - 1
                ' Only lines with a product id and a quantity above zero are copied. Val of blank
                ' or non-numeric text is 0, so such rows are dropped.
                If (flxPendingOrders.TextMatrix(IntRowNo, 3) <> "" And (Val(flxPendingOrders.TextMatrix(IntRowNo, 8)) > 0)) Then

                    drow = DSGrid.Tables(0).NewRow
                    drow("ProdID") = flxPendingOrders.TextMatrix(IntRowNo, 3)
                    drow("ProdCODE") = flxPendingOrders.TextMatrix(IntRowNo, 4)
                    drow("ProdName") = flxPendingOrders.TextMatrix(IntRowNo, 5)
                    drow("BatchID") = flxPendingOrders.TextMatrix(IntRowNo, 6)
                    drow("DiscPerc") = flxPendingOrders.TextMatrix(IntRowNo, 12)
                    drow("exp_date") = flxPendingOrders.TextMatrix(IntRowNo, 7)
                    drow("FreeQty") = flxPendingOrders.TextMatrix(IntRowNo, 9)
                    drow("LOB_ID") = flxPendingOrders.TextMatrix(IntRowNo, 2)

                    drow("Qty") = flxPendingOrders.TextMatrix(IntRowNo, 8)
                    drow("Rate") = flxPendingOrders.TextMatrix(IntRowNo, 11)
                    drow("SeqID") = flxPendingOrders.TextMatrix(IntRowNo, 1)
                    drow("Shippers") = flxPendingOrders.TextMatrix(IntRowNo, 10)

                    DSGrid.Tables(0).Rows.Add(drow)
                End If
            Next
            Return DSGrid

        Catch Excep As Exception
            Me.Cursor = Cursors.Default
            ' Failures are wrapped the same way as in Add_DSPendFlxGrd, so the caller shows one
            ' message with this method's name.
            Throw New System.ApplicationException(Excep.Message & vbCrLf & TypeName(Me) & ":" & Excep.TargetSite.Name)
        End Try
    End Function
#End Region

   
End Class

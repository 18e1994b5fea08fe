Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

#Region "   Page Declarations"

#End Region

#Region " Function Fillcombos"
    ''' <summary>
    ''' Loads accounts with pending packing lists into both packing list account combos, leaves no
    ''' account selected, then refreshes the packing list numbers; failures are rethrown, so callers
    ''' must handle them.
    ''' </summary>
    Private Sub FillPendingPklAccounts()
        Dim exError As Exception
        Dim objWSPkls As New BusServices.WsPackListNew.WsPackListNew
        Dim dstData As New DataSet
        Dim dstCombo As New DataSet
        Dim dtAcc As New DataTable

        Try
            ' The service takes a one-row table named FillAcc carrying location, company, document
            ' type, sub-type and login date as its filter.
            dtAcc.Columns.Add("LOC_ID")
            dtAcc.Columns.Add("COM_ID")
            dtAcc.Columns.Add("DOC_TYPE")
            dtAcc.Columns.Add("DOC_SUB_TYPE")
            ' Typed column, so the login date string is converted on assignment and a string that
            ' does not parse as a date raises an exception here.
            dtAcc.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            Dim drAcc As DataRow
            drAcc = dtAcc.NewRow
            drAcc("LOC_ID") = gStrLocCode
            drAcc("COM_ID") = gStrCompCode
            drAcc("DOC_TYPE") = mstrDocType
            drAcc("DOC_SUB_TYPE") = gstrSubTranType
            drAcc("LoginDate") = gStrLoginDate
            dtAcc.Rows.Add(drAcc)
            dtAcc.TableName = "FillAcc"
            dstData.Tables.Add(dtAcc)
            dstCombo = objWSPkls.FillPendingPklAccounts(dstData)

            ' ToTable copies the rows in the view's current sort order, so re-sorting the same
            ' view afterwards leaves the code combo's table ordered by ACC_CODE.
            dstCombo.Tables("PendingAccPkl").DefaultView.Sort = "ACC_CODE"
            CmbPklAccCode.DataSource = dstCombo.Tables("PendingAccPkl").DefaultView.ToTable
            CmbPklAccCode.DisplayMember = "ACC_CODE"
            CmbPklAccCode.ValueMember = "ACC_ID"

            ' The name combo gets a second copy ordered by ACC_NAME, so one account usually sits
            ' at different indexes in the two combos; the sync handler therefore matches by text,
            ' never by index.
            dstCombo.Tables("PendingAccPkl").DefaultView.Sort = "ACC_NAME"
            cmbPklAccName.DataSource = dstCombo.Tables("PendingAccPkl").DefaultView.ToTable
            cmbPklAccName.DisplayMember = "ACC_NAME"
            cmbPklAccName.ValueMember = "ACC_ID"
            ' Binding selects the first row, so the selection is cleared to start with no account
            ' chosen.
            cmbPklAccName.SelectedIndex = -1
            cmbPklAccName.SelectedIndex = -1
            FillPendingPacklist()
        Catch ex As Exception
            ' The error is held until the locals are released below, then rethrown.
            exError = ex
        End Try
        dtAcc = Nothing
        objWSPkls = Nothing
        dstCombo = Nothing
        If exError IsNot Nothing Then
            ' Wraps the message with the form type and the name of the method that threw, e.g. the
            ' original message, a line break, then "frmPacklistNew:" and that method's name.
            Throw New ApplicationException(exError.Message & vbCrLf & TypeName(Me) & ":" & exError.TargetSite.Name)
        End If
    End Sub

#End Region

#Region " Function Events"
    ''' <summary>
    ''' Handles both order account combos: mirrors the choice into the other combo, then reloads the
    ''' pending orders for the account.
    ''' </summary>
    Private Sub CmbOrderAcc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbOrderAccCode.SelectedIndexChanged, cmbOrderAccName.SelectedIndexChanged
        Try
            cmbTransporter.SelectedIndex = -1
            ' While a DataSource is bound before ValueMember is set, SelectedValue returns the
            ' DataRowView item itself; the handler exits in that window so half-bound combos are
            ' not synced or queried.
            If CmbOrderAccCode.SelectedValue IsNot Nothing Then
                If CmbOrderAccCode.SelectedValue.ToString = "System.Data.DataRowView" Then
                    Exit Sub
                End If
            End If
            If cmbOrderAccName.SelectedValue IsNot Nothing Then
                If cmbOrderAccName.SelectedValue.ToString = "System.Data.DataRowView" Then
                    Exit Sub
                End If
            End If

            ' Late-bound Name lookup that tells which of the two combos raised the event.
            If sender.name = cmbOrderAccName.Name Then
                If cmbOrderAccName.SelectedIndex = -1 Then
                    CmbOrderAccCode.SelectedIndex = -1
                Else
                    ' Looks up the code in the name combo's own table at the selected index;
                    ' setting Text selects the matching item in the code combo, which may raise
                    ' this handler again from the other side, and that pass finds the same
                    ' account, so the selection settles.
                    CmbOrderAccCode.Text = CType(cmbOrderAccName.DataSource, DataTable).Rows(cmbOrderAccName.SelectedIndex)("ACC_CODE")
                    Debug.Print(CType(cmbOrderAccName.DataSource, DataTable).Rows(cmbOrderAccName.SelectedIndex)("ACC_CODE"))
                End If
                Debug.Print("1")
            Else
                If CmbOrderAccCode.SelectedIndex = -1 Then
                    cmbOrderAccName.SelectedIndex = -1
                Else
                    ' Same mirror in the other direction; the column is looked up as ACC_Name, and
                    ' DataRow column names match regardless of case.
                    cmbOrderAccName.Text = CType(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex)("ACC_Name")
                    Debug.Print(CType(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex)("ACC_Name"))
                End If
                Debug.Print("2")
            End If
            FillPendingOrders()
            ' Clearing the order number selection lets cmbOrderNo_SelectedIndexChanged empty the
            ' order grid if an order was chosen.
            cmbOrderNo.SelectedItem = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub CmbPklAcc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPklAccName.SelectedIndexChanged, CmbPklAccCode.SelectedIndexChanged
        Try
            ' Any account change drops the transporter choice.
            cmbTransporter.SelectedIndex = -1

            If CmbPklAccCode.SelectedValue IsNot Nothing Then
                If CmbPklAccCode.SelectedValue.ToString = "System.Data.DataRowView" Then
                    Exit Sub
                End If
            End If
            If cmbPklAccName.SelectedValue IsNot Nothing Then
                If cmbPklAccName.SelectedValue.ToString = "System.Data.DataRowView" Then
                    Exit Sub
                End If
            End If

            If sender.name = cmbPklAccName.Name Then
                If cmbPklAccName.SelectedIndex = -1 Then
                    CmbPklAccCode.SelectedIndex = -1
                Else
                    CmbPklAccCode.Text = CType(cmbPklAccName.DataSource, DataTable).Rows(cmbPklAccName.SelectedIndex)("ACC_CODE")
                    Debug.Print(CType(cmbPklAccName.DataSource, DataTable).Rows(cmbPklAccName.SelectedIndex)("ACC_CODE"))
                End If
                Debug.Print("1")
            Else
                If CmbPklAccCode.SelectedIndex = -1 Then
                    cmbPklAccName.SelectedIndex = -1
                Else
                    cmbPklAccName.Text = CType(CmbPklAccCode.DataSource, DataTable).Rows(CmbPklAccCode.SelectedIndex)("ACC_Name")
                    Debug.Print(CType(CmbPklAccCode.DataSource, DataTable).Rows(CmbPklAccCode.SelectedIndex)("ACC_Name"))
                End If
                Debug.Print("2")
            End If

            FillPendingPacklist()
            cmbPklNo.SelectedItem = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the order number combo with pending orders for the selected order account, showing
    ''' DOC_NO_DATE and returning DOCUMENTID; errors are shown in a message box, not thrown.
    ''' </summary>
    Private Sub FillPendingOrders()
        Dim objWsPkl As New BusServices.WsPackListNew.WsPackListNew
        Dim dstAccSel As New DataSet
        Dim dstData As New DataSet
        Dim dtPkl As New DataTable
        Try
            ' With no account selected the combo is unbound and the service is not called.
            If CmbOrderAccCode.SelectedIndex = -1 Then
                cmbOrderNo.DataSource = Nothing
                Exit Try
            End If
            dtPkl.Columns.Add("LOC_ID")
            dtPkl.Columns.Add("COM_ID")
            dtPkl.Columns.Add("ACC_ID")
            dtPkl.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            dtPkl.Columns.Add("DOC_TYPE")
            dtPkl.Columns.Add("DOC_SUB_TYPE")
            dtPkl.TableName = "FillOrder"
            Dim drFill As DataRow
            drFill = dtPkl.NewRow
            drFill("LOC_ID") = gStrLocCode
            drFill("COM_ID") = gStrCompCode
            ' SelectedValue is the ACC_ID because ValueMember is ACC_ID on the account combos.
            drFill("ACC_ID") = CmbOrderAccCode.SelectedValue
            drFill("LoginDate") = gStrLoginDate
            drFill("DOC_TYPE") = mstrDocType
            drFill("DOC_SUB_TYPE") = gstrSubTranType
            dtPkl.Rows.Add(drFill)
            dstData.Tables.Add(dtPkl)
            dstAccSel = objWsPkl.FillPendingOrders(dstData)
            ' An empty result unbinds the combo instead of binding an empty table, so no stale
            ' order numbers remain.
            If dstAccSel.Tables("OrderNO").Rows.Count = 0 Then
                cmbOrderNo.DataSource = Nothing
            Else
                cmbOrderNo.DataSource = dstAccSel.Tables("OrderNo")
                cmbOrderNo.DisplayMember = "DOC_NO_DATE"
                cmbOrderNo.ValueMember = "DOCUMENTID"
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWsPkl = Nothing
        dstAccSel = Nothing
    End Sub
    ''' <summary>
    ''' Fills the packing list combo for the selected packing list account, showing DOC_NO and
    ''' returning DOC_ID, in the same way FillPendingOrders does for orders.
    ''' </summary>
    Private Sub FillPendingPacklist()
        Dim objWsPkl As New BusServices.WsPackListNew.WsPackListNew
        Dim dstAccSel As New DataSet
        Dim dstData As New DataSet
        Dim dtPklNo As New DataTable
        Try
            If mblnCanFind = False Then
                Exit Try
            End If
            ' No account: unbind the packing list numbers and blank the packing list value label.
            If CmbPklAccCode.SelectedIndex = -1 Then
                cmbPklNo.DataSource = Nothing
                lblPklValue.Text = ""
                Exit Try
            End If
            dtPklNo.Columns.Add("LOC_ID")
            dtPklNo.Columns.Add("COM_ID")
            dtPklNo.Columns.Add("ACC_ID")
            dtPklNo.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            dtPklNo.Columns.Add("DOC_TYPE")
            dtPklNo.Columns.Add("DOC_SUB_TYPE")
            dtPklNo.TableName = "FillPackList"
            Dim drFill As DataRow
            drFill = dtPklNo.NewRow
            drFill("LOC_ID") = gStrLocCode
            drFill("COM_ID") = gStrCompCode
            drFill("ACC_ID") = CmbPklAccCode.SelectedValue
            drFill("LoginDate") = gStrLoginDate
            drFill("DOC_TYPE") = mstrDocType
            drFill("DOC_SUB_TYPE") = gstrSubTranType
            dtPklNo.Rows.Add(drFill)
            dstData.Tables.Add(dtPklNo)
            dstAccSel = objWsPkl.FillPendingPacklist(dstData)
            If dstAccSel.Tables("PklNO").Rows.Count = 0 Then
                cmbPklNo.DataSource = Nothing
            Else
                cmbPklNo.DataSource = dstAccSel.Tables("PklNo")
                cmbPklNo.DisplayMember = "DOC_NO"
                cmbPklNo.ValueMember = "DOC_ID"
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWsPkl = Nothing
        dstAccSel = Nothing
    End Sub

    ''' <summary>
    ''' A new order choice empties the order grid; for sub-type "GN" it also resets the non-saleable
    ''' option and reason and disables the view order button.
    ''' </summary>
    Private Sub cmbOrderNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderNo.SelectedIndexChanged
        Dim objWSPkls As New BusServices.WsPackListNew.WsPackListNew
        Dim dstData As New DataSet
        Dim dstCombo As New DataSet
        Try
            dgrdOrd.DataSource = Nothing
            If gstrSubTranType = "GN" Then
                ChkNonSaleableSTN.Enabled = True
                ChkNonSaleableSTN.Checked = False
                cmbReason.SelectedIndex = -1
                cmbReason.Enabled = True
                cmdViewOrder.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWSPkls = Nothing
        dstCombo = Nothing

    End Sub

    ''' <summary>
    ''' A new packing list choice clears the packing list, tax and debit note grids so data from the
    ''' previous list is not left on screen.
    ''' </summary>
    Private Sub cmbPklNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmbPklNo.SelectedIndexChanged
        Try
            dgrdPkl.DataSource = Nothing
            dgrdTaxData.DataSource = Nothing
            dgrdDBNote.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Totals allocated order value per LOB from the order grid into a StopSupply table, one row
    ''' per LOB, for supply checks.
    ''' </summary>
    Private Function GetDataStopSupplyDatatable() As DataTable
        Dim exError As Exception
        Dim stopsupplytable As New DataTable
        Try
            Dim orderValue As Double
            stopsupplytable.TableName = "StopSupply"
            stopsupplytable.Columns.Add("DOC_ID")
            stopsupplytable.Columns.Add("COMP_DOC_ID")
            stopsupplytable.Columns.Add("LOC_ID")
            ' Column defaults fill the shared header fields (location, company, account, login
            ' date, user) on every new row, so only LOB, value and document IDs are set per row.
            stopsupplytable.Columns("LOC_ID").DefaultValue = gStrLocCode
            stopsupplytable.Columns.Add("COM_ID")
            stopsupplytable.Columns("COM_ID").DefaultValue = gStrCompCode
            stopsupplytable.Columns.Add("ACC_ID")
            stopsupplytable.Columns("ACC_ID").DefaultValue = CmbOrderAccCode.SelectedValue
            stopsupplytable.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            stopsupplytable.Columns("LoginDate").DefaultValue = gStrLoginDate
            stopsupplytable.Columns.Add("LOB_ID")
            stopsupplytable.Columns.Add("LOB_NAME")
            stopsupplytable.Columns.Add("OrderValue", Type.GetType("System.Double"))
            stopsupplytable.Columns.Add("USER_ID")
            stopsupplytable.Columns("USER_ID").DefaultValue = gstrUserId
            stopsupplytable.Columns.Add("ChqBounceAppReqd")
            stopsupplytable.Columns.Add("ChqBounceMsg")
            stopsupplytable.Columns.Add("ChqBounceIDs")
            stopsupplytable.Columns.Add("ChqBounceStatus")
            stopsupplytable.Columns("ChqBounceStatus").DefaultValue = ""
            stopsupplytable.Columns.Add("OverDueAppReqd")
            stopsupplytable.Columns.Add("OverdueMsg")
            stopsupplytable.Columns.Add("OverdueStatus")
            stopsupplytable.Columns("OverdueStatus").DefaultValue = ""
            stopsupplytable.Columns.Add("CreditLimitAppReqd")
            stopsupplytable.Columns.Add("CreditLimitMsg")
            stopsupplytable.Columns.Add("CreditLimit")
            stopsupplytable.Columns.Add("OsValue")
            stopsupplytable.Columns.Add("CreditLimitStatus")
            stopsupplytable.Columns("CreditLimitStatus").DefaultValue = ""
            stopsupplytable.Columns.Add("ExecuteOrder", Type.GetType("System.Boolean"))
            ' Every LOB row starts with ExecuteOrder True and empty cheque-bounce, overdue and
            ' credit-limit statuses.
            stopsupplytable.Columns("ExecuteOrder").DefaultValue = True
            ' Example: a line with ALLOC_QTY 10, ALLOC_FREE_QTY 2 and RATE 5 adds (10 - 2) * 5 =
            ' 40; a second line of the same LOB with 4, 0 and 10 adds 40, so that LOB's OrderValue
            ' is 80.
            For r As Integer = 0 To dgrdOrd.RowCount - 1
                Dim objRow As DataGridViewRow
                objRow = dgrdOrd.Rows(r)
                ' Lines with nothing allocated add no value and create no LOB row.
                If dgrdOrd.Rows(r).Cells("ALLOC_QTY").Value > 0 Then
                    orderValue = (objRow.Cells("ALLOC_QTY").Value - objRow.Cells("ALLOC_FREE_QTY").Value) * objRow.Cells("RATE").Value
                    If mblnIsInstitutionLogin = True Then
                    Else
                        ' The filter leaves the view empty until a row exists for this line's LOB;
                        ' with an institution login no filter is set, so once the first row is
                        ' added every later line adds to it.
                        stopsupplytable.DefaultView.RowFilter = "LOB_ID = '" & objRow.Cells("LOB_ID").Value & "' "
                    End If
                    If stopsupplytable.DefaultView.Count = 0 Then
                        Dim stopsupplyrow As DataRow
                        stopsupplyrow = stopsupplytable.NewRow
                        stopsupplyrow("OrderValue") = orderValue
                        If mblnIsInstitutionLogin = True Then
                            stopsupplyrow("LOB_ID") = gStrLOBCode
                            stopsupplyrow("LOB_NAME") = gstrLOBName
                        Else
                            stopsupplyrow("LOB_ID") = objRow.Cells("LOB_ID").Value
                            stopsupplyrow("LOB_NAME") = objRow.Cells("LOB_NAME").Value
                        End If
                        ' DOC_ID is taken from the first allocated line of each LOB; COMP_DOC_ID
                        ' is the order chosen in cmbOrderNo.
                        stopsupplyrow("DOC_ID") = objRow.Cells("DOC_ID").Value
                        stopsupplyrow("COMP_DOC_ID") = cmbOrderNo.SelectedValue
                        stopsupplytable.Rows.Add(stopsupplyrow)
                    Else
                        Dim numrec As DataRowView
                        numrec = stopsupplytable.DefaultView.Item(0)
                        ' Writing through the DataRowView updates the underlying row, adding this
                        ' line's value to its LOB's running total.
                        numrec("OrderValue") = numrec("OrderValue") + orderValue
                    End If
                End If
                objRow = Nothing
            Next
            ' The result is set before the local is cleared below, so clearing the local does not
            ' change what is returned.
            GetDataStopSupplyDatatable = stopsupplytable
        Catch ex As Exception
            exError = ex
        End Try
        stopsupplytable = Nothing
        If exError IsNot Nothing Then
            Throw New ApplicationException(exError.Message & vbCrLf & TypeName(Me) & ":" & exError.TargetSite.Name)
        End If
    End Function

    ''' <summary>
    ''' Lists each distinct LOB that has at least one line with allocated quantity in the order
    ''' grid; LastTransactDate and isValid are added but left empty here.
    ''' </summary>
    Private Function getAllocLobList() As DataTable
        Dim exError As Exception
        Dim lobtable As New DataTable
        Try
            lobtable.Columns.Add("LOB_ID")
            lobtable.Columns.Add("LOB_NAME")
            lobtable.Columns.Add("LastTransactDate", Type.GetType("System.DateTime"))
            lobtable.Columns.Add("isValid", Type.GetType("System.Boolean"))
            lobtable.TableName = "AllocLobList"
            For r As Integer = 0 To dgrdOrd.RowCount - 1
                Dim objRow As DataGridViewRow
                objRow = dgrdOrd.Rows(r)
                If objRow.Cells("ALLOC_QTY").Value > 0 Then
                    ' The view is filtered on the current line's LOB so a row is added only the
                    ' first time that LOB is seen.
                    lobtable.DefaultView.RowFilter = "LOB_ID = '" & objRow.Cells("LOB_ID").Value & "'"
                    If lobtable.DefaultView.Count = 0 Then
                        Dim lobrow As DataRow
                        lobrow = lobtable.NewRow
                        lobrow("LOB_ID") = objRow.Cells("LOB_ID").Value
                        lobrow("LOB_NAME") = objRow.Cells("LOB_NAME").Value
                        lobtable.Rows.Add(lobrow)
                    End If
                End If
                objRow = Nothing
            Next
            getAllocLobList = lobtable
        Catch ex As Exception
            exError = ex
        End Try
        lobtable = Nothing
        If exError IsNot Nothing Then
            Throw New ApplicationException(exError.Message & vbCrLf & TypeName(Me) & ":" & exError.TargetSite.Name)
        End If
    End Function
#End Region


End Class

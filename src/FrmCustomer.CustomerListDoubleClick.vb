Imports System.Windows.Forms


Imports BusServices
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

    'TO Check current control

#Region " Numerical Validations "

    ''' <summary>
    ''' The credit days, credit limit, deposit period and clearance period boxes all share one
    ''' keystroke rule from ModGlobal.
    ''' </summary>
    Private Sub txtcust_credit_days_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcust_credit_days.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    Private Sub txtcust_credit_limit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcust_credit_limit.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    Private Sub txtDepositPeriod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDepositPeriod.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    Private Sub txtClearancePeriod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClearancePeriod.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    Private Sub txtcust_min_desp_limit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcust_min_desp_limit.KeyPress
        ' The box's current text is passed along with e, so each keystroke is judged against what
        ' has already been typed.
        Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", Me.txtcust_min_desp_limit.Text, 99999999, 2, False)
    End Sub

    Private Sub txtcust_max_inv_limit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcust_max_inv_limit.KeyPress
        Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", Me.txtcust_max_inv_limit.Text, 99999999, 2, False)
    End Sub


#End Region

    ''' <summary>
    ''' A header double-click sorts and returns at once; a data-row double-click fetches the row's
    ''' customer, fills the detail fields, switches to the details tab and locks the form for
    ''' viewing.
    ''' </summary>
    Private Sub flxCustomerList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxCustomerList.DblClick

        ' Never changes in this method, so Edit's state depends only on mblnCanEdit.
        Dim b_DisableAtStart As Boolean = True
        Try
            ' The grid is sorted only from header cells outside column 0.
            If flxCustomerList.MouseRow = 0 And flxCustomerList.MouseCol <> 0 Then
                ' The grid is hidden while it sorts and is shown again before the early exit.
                flxCustomerList.Visible = False
                FlexSort(flxCustomerList)
                flxCustomerList.Visible = True
                Exit Sub
            End If
            ' A single row means only the header is present, so there is no customer to open.
            If flxCustomerList.Rows = 1 Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            Dim dsCustomers As DataSet = New DataSet
            Dim dsCust_Child As DataSet = New DataSet
            Dim objBusCustomers As bsCustomer = New bsCustomer
            Dim strReturn, strCriteria As String
            strCriteria = ""
            Dim dsCustomer As DataSet
            dsCustomer = New DataSet

            ' Single quotes are doubled so the ACC_ID stays inside the SQL literal, e.g. O'Neil
            ' becomes 'O''Neil'.
            strCriteria = "SndAccounts.ACC_ID LIKE '" & Replace(flxCustomerList.TextMatrix(flxCustomerList.Row, 5), "'", "''") & "'      " 'ACC_ID
            dsCustomer = objBusCustomers.OpenCustomerDetails(gStrCompCode, gStrLocCode, gStrLOBCode, Me.icmbloc_id.SelectedItem.col2, strCriteria, dsCustomers)

            txtBankName.Visible = False
            txtBranchName.Visible = False
            txtAccountNo.Visible = False
            ' Both combos are cleared before their Text is set from the grid, so a value that
            ' fails to match does not leave the previous customer's selection showing.
            Me.icmb3cust_type_id.SelectedIndex = -1
            Me.icmbtax_base.SelectedIndex = -1
            If flxCustomerList.Rows = 1 Then Exit Sub
            txtacc_id.Text = flxCustomerList.TextMatrix(flxCustomerList.Row, 5)
            Me.TxtCustCode.Text = flxCustomerList.TextMatrix(flxCustomerList.Row, 1)
            Me.txtacc_name.Text = flxCustomerList.TextMatrix(flxCustomerList.Row, 2) 'Customer Name
            Me.icmbtax_base.Text = flxCustomerList.TextMatrix(flxCustomerList.Row, 4) 'Tax Base
            Me.icmb3cust_type_id.Text = flxCustomerList.TextMatrix(flxCustomerList.Row, 3) 'cust_type_id
            blnIsInEnterCell = False
            blnIsInEnterCell1 = False

            'If cust does not exists return null
            strReturn = ListCustomer(dsCustomer)
            ' A non-empty string from ListCustomer is treated as an error message, and the handler
            ' stops before changing tabs or buttons.
            If strReturn <> "" Then
                MsgBox(strReturn, MsgBoxStyle.Critical, "Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The Team box always shows the current line-of-business name from gstrLOBName,
            ' whatever row was chosen.
            Me.icmbTeam.Text = gstrLOBName
            'Load Credit and Bank Information Tab
            Me.tabCustomerDet.SelectedTab = General
            Me.sstabMain.SelectedTab = sstabDetails

            ' In view mode, Save, Add, Delete and Print are always off; Edit is the only way out.
            Me.CmdSave.Enabled = False
            Me.CmdAdd.Enabled = False
            Me.CmdEdit.Enabled = b_DisableAtStart And mblnCanEdit
            Me.CmdDelete.Enabled = False
            Me.CmdPrint.Enabled = False

            ' The team data view is refreshed by calling its click handler directly with this
            ' event's sender and arguments.
            Call cmdTeamDataView_Click(sender, e)
            Me.txtInformation.Text = "View Cutomer Details"
            ' Fields are locked only after everything else has loaded, so an error or early exit
            ' above leaves them editable.
            Call SetReadOnly(True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure while loading is shown as a message, and the cursor is reset here
            ' because this path skips the reset at the end of the Try block.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class

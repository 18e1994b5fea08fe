Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every close, including after Load stopped early at the invalid-load check.
    ''' </summary>
    Private Sub frmPacklistNew_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Reads the settings, picks invoice or STN wording from the document type and sub-type,
    ''' applies menu rights, then loads transporters and the pending-order accounts; any failure in
    ''' these steps is shown as a message box rather than closing the form.
    ''' </summary>
    Private Sub frmPacklistNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Business As New BusServices.WsPackListNew.WsPackListNew
        Dim ds As New DataSet
        Dim dsTemp As New DataSet
        Dim dtParam As New DataTable
        Dim bsMisc As New BusServices.bsMiscelleanous
        Dim objIssueToScrap As New BusServices.wsIssueToScrap.wsIssueToScrap
        Try

            ' Every setting is read again for the current company, line of business and location
            ' from the same parameter file, so a change to the file takes effect the next time the
            ' form opens.
            mblnLeastPriceForInvoice = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLeastPriceForInvoice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnSpecialPriceAndScheme = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSpPriceAndScheme", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnSpPriceAndSchemeRateElderOnly = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSpPriceAndSchemeRateElderOnly", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnChqAmtInOrderEntry = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChqAmtInOrderEntry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnFreeQtyFromOrderEntry = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyforInv", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnAllowDecimalInQty = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnCashTradeDiscCustwise = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashTradeDiscCustwise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            mblnAllowAllocationEdit = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAllowAllocationEdit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            ' From here the values go into g-prefixed variables, while the settings above go into
            ' the form's m-prefixed fields.
            gblnCheckDLNoExpired = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblncheckDLNoExpired", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnDBDetailsSelectioInPklist = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDBDetailsSelectioInPklist", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnAttachedDBInPklist = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAttachedDBInPklist", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            gstrMTPrice = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMTPrice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrFreeQtyforStn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyforStn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrApprovalMandatoryFreeLimit = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalMandatoryFreeLimit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrApprovalMandatoryTerritoryFreeLimit = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalMandatoryTerritoryFreeLimit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstTaxesForNonSaleableSTN = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstTaxesForNonSaleableSTN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrApprovalMandatoryDispatchLimit = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalMandatoryDispatchLimit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            ' Both labels are cleared first, so a document type that matches neither branch below
            ' leaves them blank.
            lblPklAcc.Text = ""
            lblOrderAcc.Text = ""
            ' Without a menu item or document type nothing further is loaded, so no transporters,
            ' rights or accounts are set up.
            If mstrMnuItem = "" Or mstrDocType = "" Then
                MsgBox("Invalid Form Load")
                Exit Sub
            End If

            ' Plain invoice path: document type ININ with no "G" anywhere in the sub-type.
            If mstrDocType = "ININ" And Not gstrSubTranType.Contains("G") Then
                lblPklAcc.Text = "Customer Code / Name"
                lblOrderAcc.Text = "Customer Code / Name"
                tabPackList.TabPages(1).Text = "Packlist - Invoice"
                CmdInvoice.Text = "Invoice"
                ChkNonSaleableSTN.Visible = False
                cmbReason.Visible = False
            ElseIf mstrDocType = "INST" Or mstrDocType = "ININ" And gstrSubTranType.Contains("G") Then
                lblPklAcc.Text = "Location Code / Name"
                lblOrderAcc.Text = "Location Code / Name"
                tabPackList.TabPages(1).Text = "Packlist - STN"
                CmdInvoice.Text = "STN"
                ' UCase makes the setting's case irrelevant, but the sub-type is compared whole,
                ' so "G" alone or "GNX" does not qualify.
                If UCase(gstTaxesForNonSaleableSTN) = "TRUE" And gstrSubTranType = "GN" Then
                    ChkNonSaleableSTN.Visible = True
                    cmbReason.Visible = True
                    ds = objIssueToScrap.FillCombo(gStrLocCode, gStrLOBCode, gStrCompCode)
                    cmbReason.DataSource = ds.Tables("SndHoReason")
                    cmbReason.DisplayMember = "REASON_NAME"
                    cmbReason.ValueMember = "REASON_ID"
                    ' Clearing the index after binding stops the first reason from being
                    ' preselected, so the user must choose one.
                    cmbReason.SelectedIndex = -1
                    ' On this non-saleable STN path the view-order button starts disabled.
                    cmdViewOrder.Enabled = False
                    ChkNonSaleableSTN.Enabled = True
                    cmbReason.Enabled = True
                Else
                    ChkNonSaleableSTN.Visible = False
                    cmbReason.Visible = False

                End If
            End If

            ''Get Rights on Menu Item
            Call Main.SetRightsAndlabels1(mstrMnuItem, Me, mblnCanAdd, mblnCanEdit, _
                                       mblnCanSave, mblnCanFind, mblnCanDelete, _
                                       mblnCanRefresh, mblnCanPrint)

            ' Single-row parameter table sent to the service; LoginDate is typed DateTime, so
            ' gStrLoginDate must convert to a date or the assignment throws and the Catch reports
            ' it.
            dtParam.Columns.Add("LOC_ID")
            dtParam.Columns.Add("COM_ID")
            dtParam.Columns.Add("LOB_ID")
            dtParam.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            Dim dr As DataRow = dtParam.NewRow
            dr("LOC_ID") = gStrLocCode
            dr("COM_ID") = gStrCompCode
            dr("LOB_ID") = gStrLOBCode
            dr("LoginDate") = gStrLoginDate
            dtParam.Rows.Add(dr)
            ' The table name labels this parameter set inside dsTemp for the service call.
            dtParam.TableName = "Form"

            dsTemp.Tables.Add(dtParam)

            ds = Business.frmPacklistNew_Load(dsTemp)
            cmbTransporter.DataSource = ds.Tables("Transporter")
            cmbTransporter.DisplayMember = "Transporter_NAME"
            cmbTransporter.ValueMember = "Transporter_ID"

            ' Reads the first LOB row only; an empty LOB table raises an index error that the
            ' Catch shows. Only the exact value "Y" turns the flag on.
            mblnIsInstitutionLogin = ds.Tables("LOB").Rows(0).Item("ACCROSS_LOB") = "Y"

            ' Allocating and invoicing both depend on the add right alone, not on the save right.
            CmdAllocate.Enabled = mblnCanAdd
            CmdInvoice.Enabled = mblnCanAdd

            ' Called last, after mblnCanFind has been set by the rights call, because it checks
            ' that flag.
            FillPendingOrdAccounts()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' These releases run after either a normal finish or a caught error, but the early Exit
        ' Sub inside the Try skips them.
        dtParam = Nothing
        Business = Nothing
        ds = Nothing
        dsTemp = Nothing
        bsMisc = Nothing
    End Sub

    ''' <summary>
    ''' Fills the account-code and account-name combos with accounts that have pending orders for
    ''' this location, document type and sub-type, then refreshes the order list; errors are
    ''' rethrown to the caller with context added.
    ''' </summary>
    Private Sub FillPendingOrdAccounts()
        Dim Business As New BusServices.WsPackListNew.WsPackListNew
        Dim ds As New DataSet
        Dim dsTemp As New DataSet
        Dim dtParam As New DataTable
        Dim ex As Exception

        Try

            ' Without the find right the combos stay unbound and the order list is not refreshed.
            If mblnCanFind = False Then Exit Sub

            dtParam.Columns.Add("LOC_ID")
            dtParam.Columns.Add("COM_ID")
            dtParam.Columns.Add("DOC_TYPE")
            dtParam.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            dtParam.Columns.Add("DOC_SUB_TYPE")
            Dim dr As DataRow = dtParam.NewRow
            dr("LOC_ID") = gStrLocCode
            dr("COM_ID") = gStrCompCode
            dr("DOC_TYPE") = mstrDocType
            dr("LoginDate") = gStrLoginDate
            dr("DOC_SUB_TYPE") = gstrSubTranType
            dtParam.Rows.Add(dr)
            dtParam.TableName = "FillAcc"

            dsTemp.Tables.Add(dtParam)

            ds = Business.FillPendingOrdAccounts(dsTemp)

            ' Sorting the shared view and then copying it with ToTable gives each combo its own
            ' separately sorted table: codes ascending in one, names ascending in the other.
            ds.Tables("PendingAccOrder").DefaultView.Sort = "ACC_CODE"
            CmbOrderAccCode.DataSource = ds.Tables("PendingAccOrder").DefaultView.ToTable
            CmbOrderAccCode.DisplayMember = "ACC_CODE"
            ' Both combos use ACC_ID as their value, so an account picked in one can be matched in
            ' the other by id even though the row order differs.
            CmbOrderAccCode.ValueMember = "ACC_ID"

            ds.Tables("PendingAccOrder").DefaultView.Sort = "ACC_NAME"
            cmbOrderAccName.DataSource = ds.Tables("PendingAccOrder").DefaultView.ToTable
            cmbOrderAccName.DisplayMember = "ACC_NAME"
            cmbOrderAccName.ValueMember = "ACC_ID"
            ' Binding a data source selects the first row by default; clearing both indexes means
            ' no account is selected when FillPendingOrders runs.
            cmbOrderAccName.SelectedIndex = -1
            CmbOrderAccCode.SelectedIndex = -1
            FillPendingOrders()
        Catch exp As Exception
            ' The error is kept instead of thrown here so the cleanup below runs first.
            ex = exp
        End Try

        dtParam = Nothing
        Business = Nothing
        ds = Nothing

        If Not (ex Is Nothing) Then
            ' The rethrown message adds the form's type name and the failing method, for example
            ' "frmPacklistNew:FillPendingOrdAccounts", after the original text.
            Throw New ApplicationException(ex.Message _
                    & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
    End Sub
End Class

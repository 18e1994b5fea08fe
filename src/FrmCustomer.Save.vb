Option Strict Off
Option Explicit On
Imports BusServices.WsCustomer
Imports Microsoft.VisualBasic
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Web
Imports System.Xml.Serialization
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gathers everything a customer save needs and sends it to the business service. GetBankGridDS
    ''' and GetFieldOfficerGridDS each add a fixed-column table to a DataSet the caller passes in.
    ''' GetBankDetails and GetFODetails fill those tables from the bank and field officer grids.
    ''' setBsProperties copies the form controls and the ModGlobal session values into one
    ''' ObjCustomerDetails. CmdSave_Click confirms, validates and collects all of these, then calls
    ''' InsertData or UpdateData according to the shared _StrMode field, which CmdFind_Click sets to
    ''' "FIND". Helper errors are rethrown as ApplicationException, and the click handlers show them
    ''' in a message box.
    ''' </summary>
    Public Function GetBankGridDS(ByVal gridDS As DataSet) As DataSet
        Try

            'Bank Details Table
            Dim tbl4 As DataTable = gridDS.Tables.Add("BankDetails")
            ' Each column gets an empty-string default, so a column left unset in a new row holds
            ' "" rather than DBNull. Tables.Add throws if the DataSet already has a "BankDetails"
            ' table, so pass each DataSet here only once.
            tbl4.Columns.Add("BankName", System.Type.GetType("System.String"))
            tbl4.Columns("BankName").DefaultValue = ""
            tbl4.Columns.Add("BranchName", System.Type.GetType("System.String"))
            tbl4.Columns("BranchName").DefaultValue = ""
            tbl4.Columns.Add("AccountNo", System.Type.GetType("System.String"))
            tbl4.Columns("AccountNo").DefaultValue = ""
        Catch ex As Exception
            ' The error is shown on the form before the rethrow. The new exception's text joins
            ' the original message, a new line, the form's type name and the name of the method
            ' where the original exception was thrown.
            txtInformation.Text = "ERROR : " + ex.Message
            Throw New System.ApplicationException(ex.Message & Constants.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Function
    Public Function GetFieldOfficerGridDS(ByVal gridDS As DataSet) As DataSet
        Try

            'Field Officer Table
            Dim tbl4 As DataTable = gridDS.Tables.Add("FgSMAN")
            tbl4.Columns.Add("SMAN_NAME", System.Type.GetType("System.String"))
            tbl4.Columns("SMAN_NAME").DefaultValue = ""
            tbl4.Columns.Add("SMAN_Id", System.Type.GetType("System.String"))
            tbl4.Columns("SMAN_Id").DefaultValue = ""
            ' Ratio is typed Double, so text later assigned to it is converted when it is stored,
            ' and text that is not a number makes the assignment fail.
            tbl4.Columns.Add("Ratio", System.Type.GetType("System.Double"))
            tbl4.Columns("Ratio").DefaultValue = 0
            tbl4.Columns.Add("key_column", System.Type.GetType("System.String"))
            tbl4.Columns("key_column").DefaultValue = ""
        Catch ex As Exception
            txtInformation.Text = "ERROR : " + ex.Message
            Throw New System.ApplicationException(ex.Message & Constants.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Function
    ''' <summary>
    ''' Row 0 of flxBankDetails is skipped as the header. A row is kept only when column 1 (bank
    ''' name) is not empty, and grid columns 4 and 5 supply the branch and account number. Example:
    ''' Rows = 4, with the bank name blank in row 2, gives a table of two rows built from grid rows
    ''' 1 and 3.
    ''' </summary>
    Private Function GetBankDetails() As System.Data.DataSet
        Try
            Dim dsbank As System.Data.DataSet = New System.Data.DataSet
            Dim RowWrhs As DataRow
            GetBankGridDS(dsbank)
            For IntRows = 1 To flxBankDetails.Rows - 1
                If (flxBankDetails.TextMatrix(IntRows, 1) <> "") Then

                    ' Tables(0) is BankDetails because dsbank was created empty just above and
                    ' GetBankGridDS adds only that table.
                    RowWrhs = dsbank.Tables(0).NewRow
                    RowWrhs("BankName") = flxBankDetails.TextMatrix(IntRows, 1)
                    RowWrhs("BranchName") = flxBankDetails.TextMatrix(IntRows, 4)
                    RowWrhs("AccountNo") = flxBankDetails.TextMatrix(IntRows, 5)
                    dsbank.Tables(0).Rows.Add(RowWrhs)
                End If
            Next
            Return dsbank
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & Constants.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' A field officer row is kept only when its name in column 2 is non-blank after Trim, so a
    ''' name of spaces only is dropped. The bank grid check does not trim.
    ''' </summary>
    Private Function GetFODetails() As System.Data.DataSet
        Try
            Dim dsFO As System.Data.DataSet = New System.Data.DataSet
            Dim RowWrhs As DataRow
            GetFieldOfficerGridDS(dsFO)
            For IntRows = 1 To fgrSmanPool.Rows - 1
                If (Trim(fgrSmanPool.TextMatrix(IntRows, 2)) <> "") Then

                    RowWrhs = dsFO.Tables(0).NewRow
                    ' "SMAN_ID" matches the column created as "SMAN_Id" because
                    ' DataColumnCollection falls back to a case-insensitive name lookup when there
                    ' is no exact match.
                    RowWrhs("SMAN_ID") = fgrSmanPool.TextMatrix(IntRows, 1)
                    RowWrhs("SMAN_NAME") = fgrSmanPool.TextMatrix(IntRows, 2)
                    RowWrhs("Ratio") = fgrSmanPool.TextMatrix(IntRows, 3)
                    RowWrhs("key_column") = fgrSmanPool.TextMatrix(IntRows, 4)
                    dsFO.Tables(0).Rows.Add(RowWrhs)
                End If
            Next
            Return dsFO
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & Constants.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Builds the object sent to InsertData or UpdateData and clears StrMess first. Option Strict
    ''' Off makes every SelectedItem.colN access late-bound. The type, both state, location, tax
    ''' base and team combos are read without a Nothing check, so each must have a selection;
    ''' otherwise the access throws and the Catch rethrows.
    ''' </summary>
    Private Function setBsProperties(ByRef StrMess As String) As BusServices.WsCustomer.ObjCustomerDetails
        Try
            StrMess = ""
            Dim objCustDetails As New BusServices.WsCustomer.ObjCustomerDetails
            ' The mandatory flag is taken from col2, but only when col1 of the selected item is
            ' non-empty. No selection, or an empty col1, sends "N".
            If cmbMandatory.SelectedItem IsNot Nothing Then
                If cmbMandatory.SelectedItem.col1 <> "" Then
                    objCustDetails.cmbMandatory = cmbMandatory.SelectedItem.col2
                Else
                    objCustDetails.cmbMandatory = "N"
                End If
            Else
                objCustDetails.cmbMandatory = "N"
            End If
            objCustDetails.CompanyCode = ModGlobal.gStrCompCode
            ' CStr formats these dates with the current culture. CmdSave_Click calls
            ' isSystemDateFormatDDMMYYYY before it reaches this method.
            objCustDetails.DtpLstValidDate = CStr(DtpLstValidDate.Value)
            objCustDetails.DtpCstValidDate = CStr(DtpCstValidDate.Value)
            objCustDetails.DtpDln1validDate = CStr(DtpDln1validDate.Value)
            objCustDetails.DtpDln2validDate = CStr(DtpDln2validDate.Value)
            ' Only the third licence date is optional. An unchecked picker sends "", while the
            ' other validity dates always send their value.
            If (DtpDln3validDate.Checked) = True Then
                objCustDetails.DtpDln3validDate = CStr(DtpDln3validDate.Value)
            Else
                objCustDetails.DtpDln3validDate = ""
            End If

            objCustDetails.icmb3cust_type_id = icmb3cust_type_id.SelectedItem.col4
            If icmbCustSubType.SelectedItem Is Nothing Then
                objCustDetails.icmbCustSubtypeid = ""
            Else
                objCustDetails.icmbCustSubtypeid = icmbCustSubType.SelectedItem.col2
            End If
            If icmb3TransporterID.SelectedItem Is Nothing Then
                objCustDetails.icmb3TransporterID = ""
            Else
                objCustDetails.icmb3TransporterID = icmb3TransporterID.SelectedItem.col2
            End If

            objCustDetails.icmbbstate_id = icmbbstate_id.SelectedItem.col2
            If icmbcust_mkth_anal_id.SelectedItem Is Nothing Then
                objCustDetails.icmbcust_mkth_anal_id = ""
            Else
                objCustDetails.icmbcust_mkth_anal_id = icmbcust_mkth_anal_id.SelectedItem.col2
            End If
            objCustDetails.icmbdstate_id = icmbdstate_id.SelectedItem.col2
            objCustDetails.icmbloc_id = icmbloc_id.SelectedItem.col2
            objCustDetails.icmbtax_base = icmbtax_base.SelectedItem.col2
            objCustDetails.icmbTeam = icmbTeam.SelectedItem.col2
            objCustDetails.LOBCode = ModGlobal.gStrLOBCode
            objCustDetails.LocId = ModGlobal.gStrLocCode
            objCustDetails.Caption = Me.Text
            objCustDetails.LoginDate = ModGlobal.gStrLoginDate
            objCustDetails.UserID = ModGlobal.gstrUserId
            ' In "ADD" mode the account id is sent empty; in every other mode it is taken from
            ' txtacc_id.
            If _StrMode = "ADD" Then
                objCustDetails.txtacc_id = ""
            Else
                objCustDetails.txtacc_id = txtacc_id.Text
            End If
            ' Apostrophes are stripped from the free-text fields, so "St. Mary's Depot" is sent as
            ' "St. Marys Depot". txtbpin and both GST numbers are passed unchanged.
            objCustDetails.txtacc_name = Replace(txtacc_name.Text, "'", "")
            objCustDetails.txtbadd1 = Replace(txtbadd1.Text, "'", "")
            objCustDetails.txtbadd2 = Replace(txtbadd2.Text, "'", "")
            objCustDetails.txtbcity = Replace(txtbcity.Text, "'", "")
            objCustDetails.txtbemail_id = Replace(txtbemail_id.Text, "'", "")
            objCustDetails.txtbfax_no = Replace(txtbfax_no.Text, "'", "")
            objCustDetails.txtbperson = Replace(txtbperson.Text, "'", "")
            objCustDetails.txtbpin = txtbpin.Text
            objCustDetails.txtbtel_no = Replace(txtbtel_no.Text, "'", "")
            objCustDetails.txtburl = Replace(txtburl.Text, "'", "")
            objCustDetails.txtce_division = Replace(txtce_division.Text, "'", "")
            objCustDetails.txtce_no = Replace(txtce_no.Text, "'", "")
            ' Val reads only a leading number: "12.5 days" gives 12.5, while "" and "abc" both
            ' give 0, so blank numeric boxes are sent as zero.
            objCustDetails.txtClearancePeriod = Val(txtClearancePeriod.Text)
            objCustDetails.txtCst = Replace(txtcst.Text, "'", "")
            objCustDetails.txtcust_credit_days = Val(txtcust_credit_days.Text)
            objCustDetails.txtcust_credit_limit = Val(txtcust_credit_limit.Text)
            objCustDetails.txtcust_min_desp_limit = Val(txtcust_min_desp_limit.Text)
            objCustDetails.txtcust_max_desp_limit = Val(txtcust_max_inv_limit.Text)
            objCustDetails.TxtCustCode = Replace(TxtCustCode.Text, "'", "")
            objCustDetails.txtdadd1 = Replace(txtdadd1.Text, "'", "")
            objCustDetails.txtdadd2 = Replace(txtdadd2.Text, "'", "")
            objCustDetails.txtdcity = Replace(txtdcity.Text, "'", "")
            objCustDetails.txtdemail_id = Replace(txtdemail_id.Text, "'", "")
            objCustDetails.txtDepositPeriod = Val(txtDepositPeriod.Text)
            objCustDetails.txtdfax_no = Replace(txtdfax_no.Text, "'", "")
            objCustDetails.txtdln = Replace(txtdln.Text, "'", "")
            objCustDetails.txtdln1 = Replace(txtDln1.Text, "'", "")
            objCustDetails.txtdln2 = Replace(txtdln2.Text, "'", "")
            objCustDetails.txtdperson = Replace(txtdperson.Text, "'", "")
            objCustDetails.txtdpin = Replace(txtdpin.Text, "'", "")
            objCustDetails.txtdtel_no = Replace(txtdtel_no.Text, "'", "")
            objCustDetails.txtdurl = Replace(txtdurl.Text, "'", "")
            objCustDetails.txtlst = Replace(txtlst.Text, "'", "")
            objCustDetails.txtpan_no = Replace(txtpan_no.Text, "'", "")
            objCustDetails.txtrange = Replace(txtrange.Text, "'", "")
            If chkBillToBusiness.Checked = True Then
                objCustDetails.chkBillToBusiness = True
            Else
                objCustDetails.chkBillToBusiness = False
            End If
            If chkBillToDestination.Checked = True Then
                objCustDetails.chkBillToDestination = True
            Else
                objCustDetails.chkBillToDestination = False
            End If
            If ChkIsActive.Checked = True Then
                objCustDetails.ChkIsActive = "Y"
            Else
                objCustDetails.ChkIsActive = "N"
            End If
            ' The start date is passed as a Date value, whereas the validity dates above are
            ' converted to strings.
            objCustDetails.DtpStartDate = DtpStartDate.Value
            objCustDetails.txtInterest = Val(TxtInterest.Text)
            objCustDetails.txtOctroi = Val(txtOctroi.Text)
            objCustDetails.FieldOfficer = FieldOfficer
            objCustDetails.CompanyCode = ModGlobal.gStrCompCode
            objCustDetails.TRADE_DISC = Val(txtTradeDisc.Text)
            objCustDetails.CASH_DISC = Val(txtCashDisc.Text)
            ' TAX_DISC can still be switched to "Y" further down by a positive special discount.
            If chkTaxDiscount.Checked = True Then
                objCustDetails.TAX_DISC = "Y"
            Else
                objCustDetails.TAX_DISC = "N"
            End If
            If Me.icmbBankBook.SelectedItem IsNot Nothing Then
                objCustDetails.BANK_BOOK = Me.icmbBankBook.SelectedItem.col2
            Else
                ' With no bank book selected, the literal text "NULL" is sent, not the empty
                ' string that the other optional combos send.
                objCustDetails.BANK_BOOK = "NULL"
            End If
            ' Special discount is set only when gstrSpecialDiscount equals "TRUE" in any letter
            ' case. A value above zero then forces TAX_DISC to "Y": chkTaxDiscount unchecked with
            ' txtSplDiscPer "2" still sends "Y".
            If UCase(gstrSpecialDiscount) = "TRUE" Then
                objCustDetails.SP_DISC = Val(txtSplDiscPer.Text)
                If objCustDetails.SP_DISC > 0 Then
                    objCustDetails.TAX_DISC = "Y"
                End If

            End If
            If icmbCust_STax.SelectedItem IsNot Nothing Then
                objCustDetails.icmbCust_STax = icmbCust_STax.SelectedItem.col2
            Else
                objCustDetails.icmbCust_STax = ""
            End If
            objCustDetails.cmbbcity = Replace(cmbbCity.Text, "'", "")
            objCustDetails.cmbdcity = Replace(cmbdCity.Text, "'", "")
            ' With tax on master selected, the MRP and free flags are sent empty whatever their
            ' checkboxes show. Otherwise each one is sent as "Y" or "N".
            If RdbTaxOnMaster.Checked Then
                objCustDetails.TaxOnMaster = "Y"
                objCustDetails.TaxOnMRP = ""
                objCustDetails.TaxOnFree = ""
            Else
                objCustDetails.TaxOnMaster = "N"
                If ChkTaxOnMRP.Checked Then
                    objCustDetails.TaxOnMRP = "Y"
                Else
                    objCustDetails.TaxOnMRP = "N"
                End If
                If chkTaxonFree.Checked Then
                    objCustDetails.TaxOnFree = "Y"
                Else
                    objCustDetails.TaxOnFree = "N"
                End If

            End If
            objCustDetails.txtbGSTNo = txtbGSTNo.Text
            objCustDetails.txtdGSTNo = txtdGSTNo.Text
            ' SelectedValue is passed as is and is Nothing when the combo has no selection.
            objCustDetails.CmbbGSTType = CmbbGSTType.SelectedValue
            objCustDetails.CmbdGSTType = CmbdGSTType.SelectedValue
            objCustDetails.STCK_MARGIN = Val(txtStckMargin.Text)
            objCustDetails.MT_MARGIN = Val(txtMTMargin.Text)
            objCustDetails.txtbDistance = Replace(TxtbDistance.Text, "'", "")
            objCustDetails.txtdDistance = Replace(TxtdDistance.Text, "'", "")
            ' The result is returned through the function name. Setting the local to Nothing
            ' afterwards only drops the local variable, and the returned object is kept.
            setBsProperties = objCustDetails
            objCustDetails = Nothing
            Exit Function
        Catch ex As Exception
            txtInformation.Text = "ERROR : " + ex.Message
            Throw New System.ApplicationException(ex.Message & Constants.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' The handler returns at once when saving is not allowed or the button is disabled, even if it
    ''' is called directly. No discards the edit through CmdCancel_Click, Cancel leaves the form as
    ''' it is, and only Yes validates and saves.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSave.Click
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        If Not isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        Dim tblMnj As New DataTable()

        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Call CmdCancel_Click(eventSender, eventArgs)
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateForm() Then
                        Exit Sub
                    End If
                    ' Each exit from here on resets the cursor: the StrMess check, the normal end
                    ' and the Catch. A failed ValidateForm exits before the cursor changes.
                    Me.Cursor = Cursors.AppStarting
                    Dim objBsCustomer As New BusServices.bsCustomer()
                    Dim objCustDetails As New BusServices.WsCustomer.ObjCustomerDetails()
                    Dim StrMess As String
                    Dim dsbank As New DataSet()
                    Dim dsFO As New DataSet()
                    Dim dsScheme As New DataSet()
                    Dim dsCustHierarchy As New DataSet()
                    ' The grids and the hierarchy are collected before any service call, so an
                    ' exception here reaches the Catch and nothing is sent.
                    dsbank = GetBankDetails()
                    dsFO = GetFODetails()
                    dsCustHierarchy = GetCustHierarchy()
                    StrMess = ""
                    objCustDetails = setBsProperties(StrMess)
                    If StrMess <> "" Then
                        MsgBox(StrMess, MsgBoxStyle.Critical, "Message")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Only "ADD" inserts. Every other mode, including the "FIND" set by
                    ' CmdFind_Click, updates. The form-level dstdetails and dstMTdetails are
                    ' passed together with the data built here.
                    If _StrMode = "ADD" Then
                        StrMess = objBsCustomer.InsertData(objCustDetails, dsbank, dsFO, gstrSystemIPAddress, gblnFillCityFromCMSMaster, dstdetails, dsCustHierarchy, dstMTdetails)
                    Else
                        StrMess = objBsCustomer.UpdateData(objCustDetails, dsbank, dsFO, gstrSystemIPAddress, gblnFillCityFromCMSMaster, dstdetails, dsCustHierarchy, dstMTdetails)
                    End If
                    ' A reply starting with "ERR" is shown as critical, and any other reply as
                    ' information. After an error the entered data is kept; otherwise
                    ' CmdCancel_Click then resets the form.
                    If Mid(StrMess, 1, 3) = "ERR" Then
                        MsgBox(StrMess, MsgBoxStyle.Critical, "Message")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        MsgBox(StrMess, MsgBoxStyle.Information, "Message")
                    End If
                    objBsCustomer = Nothing
                    dsScheme = Nothing
                    dsbank = Nothing
                    dsFO = Nothing
                    Call CmdCancel_Click(eventSender, eventArgs)
                    Me.Cursor = Cursors.Default
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' _StrMode is set to "FIND" before the list is filled and keeps that value until other code
    ''' changes it. CmdSave_Click treats any mode other than "ADD" as an update.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFind.Click
        If mblnCanFind = False Or CmdFind.Enabled = False Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.AppStarting
            _StrMode = "FIND"
            FillflxCustomerList()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The error is both shown in a message box and left in txtInformation, and the cursor
            ' is restored before returning.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

    End Sub
End Class

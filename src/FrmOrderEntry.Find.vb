Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports BusServices


Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

#Region "Find Record"

    ''' <summary>
    ''' Runs the search from the current editor values and lists the matches on the list tab. Exits
    ''' at once unless the find permission flag is set and the button is enabled, so a call that
    ''' does not come from a click still honours both.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        If Not mblnCanFind = True Or CmdFind.Enabled = False Then Exit Sub

        Dim blnIsEverythingOK As Boolean = True
        Dim strACC_ID, strOrderNo, strSoStatus, strDocType, strRemarks As String

        Try
            Me.Cursor = Cursors.AppStarting
            txtInformation.Text = "Finding Records... Please Wait"

            _StrMode = "FIND"
            Dim dsFind As New DataSet
            Dim objbsOrderEntry As New bsOrderEntry
            Dim objUtil As New Utilities.Utilities
            Dim objSndOrderEntry As New WsOrderEntry.SndOrderEntry
            Dim dblOrderValue As Double
            Dim FromDate, ToDate As Date


            ' An empty order number field is sent as an empty string, as are the other text
            ' filters below.
            If Not Trim(txtOrderNo.Text) = "" Then
                strOrderNo = Trim(txtOrderNo.Text)
            Else
                strOrderNo = ""
            End If

            ' A checked date picker gives the same date as both bounds, so the search covers one
            ' order date. Unchecked, both bounds take the fixed date 01/01/1899.
            If DtpOrderDate.Checked Then
                FromDate = DtpOrderDate.Value
                ToDate = DtpOrderDate.Value
            Else
                FromDate = "01/01/1899"
                ToDate = "01/01/1899"
            End If

            ' The customer is tested on the name combo, but the account id passed on is col3 of
            ' the code combo. A blank name entry (col1 empty) sends no customer.
            If Not CmbCustName.SelectedItem Is Nothing Then
                If CmbCustName.SelectedItem.col1 <> "" Then
                    strACC_ID = cmbCustCode.SelectedItem.col3
                Else
                    strACC_ID = ""
                End If
            Else
                strACC_ID = ""
            End If

            ' The reference number field feeds strRemarks, which goes to the search in the
            ' remarks-named parameter slot.
            If Not Trim(txtRefNo.Text) = "" Then
                strRemarks = Trim(txtRefNo.Text)
            Else
                strRemarks = ""
            End If

            Dim dtRefDate As DateTime
            If DtpRefDate.Checked Then
                dtRefDate = DtpRefDate.Value
            Else
                dtRefDate = "01/01/1899"
            End If

            ' Both "Pending" and "Partly Executed" map to P, so a search for either status returns
            ' the same set of orders.
            If Not CmbStatus.SelectedItem Is Nothing Then
                'StatusValues P-Pendeing,E-Executed,C-Cancelled
                If CmbStatus.Text = "Pending" Or CmbStatus.Text = "Partly Executed" Then
                    strSoStatus = "P"
                ElseIf CmbStatus.Text = "Executed" Then
                    strSoStatus = "E"
                ElseIf CmbStatus.Text = "Cancelled" Then
                    strSoStatus = "C"
                End If
            Else
                strSoStatus = ""
            End If

            ' Val reads the leading number, so "250abc" gives 250. Anything not above zero, such
            ' as "" or "-5", is sent as 0.
            If Val(txtOrderValue.Text) > 0 Then
                dblOrderValue = Val(txtOrderValue.Text)
            Else
                dblOrderValue = 0
            End If

            ' The remarks text is sent in the strDocType slot with a trailing percent sign, so
            ' "urgent" goes as "urgent%".
            If Not Trim(txtRemarks.Text) = "" Then
                strDocType = Trim(txtRemarks.Text) & "%"
            Else
                strDocType = ""
            End If


            ' Location, company and the form-level transaction type and sub-type travel with every
            ' search. The arguments are positional, so their order must match the bsOrderEntry
            ' signature.
            dsFind = objbsOrderEntry.CmdFind_Click(gStrLocCode, gStrCompCode, TranType, gstrDocType, gstrSubTranType, strOrderNo, FromDate, strACC_ID, strRemarks, dtRefDate, strSoStatus, dblOrderValue, ToDate, strDocType)


            objbsOrderEntry = Nothing
            objUtil = Nothing
            objSndOrderEntry = Nothing

            ' When a dataset comes back, it is listed and the customer combos are locked.
            ' Otherwise the list is cut back to its header and one blank row, and the combos are
            ' re-enabled for a new search.
            If Not dsFind Is Nothing Then
                Me.Fill_Grd(dsFind)
                CmbCustName.Enabled = False
                cmbCustCode.Enabled = False
            Else
                MsgBox("No Data Available", MsgBoxStyle.Information, "Message")
                flxFind.Rows = 1
                flxFind.Rows = 2
                CmbCustName.Enabled = True
                cmbCustCode.Enabled = True
            End If

            dsFind = Nothing

            ' blnIsEverythingOK is never changed after being set to True, so these buttons follow
            ' the permission flags alone. Save stays off until Add or Edit.
            CmdAdd.Enabled = blnIsEverythingOK And mblnCanAdd
            CmdEdit.Enabled = blnIsEverythingOK And mblnCanEdit
            CmdSave.Enabled = False
            CmdDelete.Enabled = blnIsEverythingOK And mblnCanFind
            CmdFind.Enabled = blnIsEverythingOK And mblnCanFind
            CmdCancel.Enabled = True
            CmdPrint.Enabled = True
            grdOrder.Enabled = True

            txtInformation.Text = "Order Entry Details..."
            sstabMain.SelectedTab = sstabList

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the find grid from the first table of the dataset, one grid row per record. Any
    ''' failure is reported in txtInformation and rethrown as an ApplicationException carrying the
    ''' form type and the failing method's name. CmdFind_Click's handler then shows it.
    ''' </summary>
    Private Function Fill_Grd(ByVal DSTemp As DataSet)
        Try
            Dim lintCntr As Integer
            Dim strStatus As String

            Dim objUtil As New Utilities.Utilities

            ' Keeps only the header row. Each record adds one row, so grid row lintCntr always
            ' lines up with view index lintCntr - 1.
            flxFind.Rows = 1
            ' Newest documents come first. On equal dates the higher company document number
            ' leads.
            DSTemp.Tables(0).DefaultView.Sort = " doc_date DESC,COMP_DOC_NO  DESC"

            For lintCntr = 1 To DSTemp.Tables(0).DefaultView.Count
                With DSTemp.Tables(0).DefaultView(lintCntr - 1)
                    blnEnter_Cell = False

                    flxFind.Rows = flxFind.Rows + 1
                    flxFind.Row = flxFind.Rows - 1
                    flxFind.set_TextMatrix(lintCntr, 1, .Item("COMP_DOC_ID").ToString)
                    flxFind.set_TextMatrix(lintCntr, 2, .Item("COMP_DOC_NO").ToString)
                    flxFind.set_TextMatrix(lintCntr, 3, .Item("DOC_NO").ToString)
                    flxFind.set_TextMatrix(lintCntr, 4, objUtil.DateInUIFormat(.Item("DOC_DATE")))
                    flxFind.set_TextMatrix(lintCntr, 5, IIf(IsDBNull(.Item("ORDER_NO").ToString), "", .Item("ORDER_NO").ToString))
                    ' A null order date turns into an empty string through ToString, so column 6
                    ' is left blank instead of being formatted.
                    If Not .Item("ORDER_DT").ToString = "" Then
                        flxFind.set_TextMatrix(lintCntr, 6, IIf(IsDBNull(.Item("ORDER_DT")), "", objUtil.DateInUIFormat(.Item("ORDER_DT"))))
                    Else
                        flxFind.set_TextMatrix(lintCntr, 6, "")
                    End If
                    flxFind.set_TextMatrix(lintCntr, 7, .Item("LOC_ID").ToString)
                    flxFind.set_TextMatrix(lintCntr, 8, .Item("ACC_ID").ToString)
                    flxFind.set_TextMatrix(lintCntr, 10, .Item("ACC_code").ToString)
                    ' Column 9 shows the plain account name when customers are not listed
                    ' city-wise, or for STN and goods-return (INV with G) types. Otherwise it
                    ' shows the name combined with the city.
                    If Not gblnCustomerCitywise Or (TranType = "STN") Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                        flxFind.set_TextMatrix(lintCntr, 9, .Item("ACC_name").ToString)
                    Else
                        flxFind.set_TextMatrix(lintCntr, 9, .Item("ACC_NAME_CITY").ToString)
                    End If

                    flxFind.set_TextMatrix(lintCntr, 11, .Item("IF_OCTROI").ToString)
                    flxFind.set_TextMatrix(lintCntr, 20, .Item("IF_SP_PRICE").ToString)
                    flxFind.set_TextMatrix(lintCntr, 15, .Item("PROD_ANAL_NAME").ToString)
                    flxFind.set_TextMatrix(lintCntr, 14, .Item("Remarks").ToString)
                    ' The salesman id and its analysis name are written only as a pair. If either
                    ' is null, both columns 24 and 25 are blank.
                    If Not IsDBNull(.Item("SMAN_ID")) And Not IsDBNull(.Item("MKTH_ANAL_NAME")) Then
                        flxFind.set_TextMatrix(lintCntr, 24, CStr(.Item("SMAN_ID")))
                        flxFind.set_TextMatrix(lintCntr, 25, CStr(.Item("MKTH_ANAL_NAME")))
                    Else
                        flxFind.set_TextMatrix(lintCntr, 24, "")
                        flxFind.set_TextMatrix(lintCntr, 25, "")
                    End If


                    ' Maps the one-letter order status back to the text used in CmbStatus. "Partly
                    ' Executed" is never produced here, since it shares the P code with Pending.
                    If .Item("SO_STATUS").ToString = "P" Then
                        strStatus = "Pending"
                    ElseIf .Item("SO_STATUS").ToString = "E" Then
                        strStatus = "Executed"
                    ElseIf .Item("SO_STATUS").ToString = "C" Then
                        strStatus = "Cancelled"

                    End If

                    flxFind.set_TextMatrix(lintCntr, 13, strStatus)
                    ' A zero value shows as a bare 0. Any other value gets two decimals, so 1234.5
                    ' shows as 1,234.50 under a comma-grouping locale.
                    If .Item("SO_VALUE") = 0 Then
                        flxFind.set_TextMatrix(lintCntr, 12, CStr(0))
                    Else
                        flxFind.set_TextMatrix(lintCntr, 12, FormatNumber(.Item("SO_VALUE").ToString, 2))
                    End If
                    ' Nullable columns are blanked through IIf so the grid cell receives text
                    ' instead of DBNull.
                    flxFind.set_TextMatrix(lintCntr, 18, IIf(IsDBNull(.Item("Tax_Form_name")), "", .Item("Tax_Form_name")))
                    flxFind.set_TextMatrix(lintCntr, 16, IIf(IsDBNull(.Item("Chq_no")), "", .Item("Chq_no")))
                    flxFind.set_TextMatrix(lintCntr, 19, IIf(IsDBNull(.Item("IF_INST_VIA_STK")), "", .Item("IF_INST_VIA_STK")))
                    flxFind.set_TextMatrix(lintCntr, 21, IIf(IsDBNull(.Item("CUST_NAME")), "", .Item("CUST_NAME")))
                    flxFind.set_TextMatrix(lintCntr, 22, IIf(IsDBNull(.Item("IF_CASHDISC")), "", .Item("IF_CASHDISC")))
                    flxFind.set_TextMatrix(lintCntr, 23, IIf(IsDBNull(.Item("CASH_DISCPER")), "", .Item("CASH_DISCPER")))
                    flxFind.set_TextMatrix(lintCntr, 26, .Item("CHQ_AMT").ToString)
                    flxFind.set_TextMatrix(lintCntr, 27, .Item("Is_Service_STN").ToString)
                    flxFind.set_TextMatrix(lintCntr, 28, .Item("Is_BillToAgency").ToString)
                    flxFind.set_TextMatrix(lintCntr, 29, .Item("Cancel").ToString)
                End With
            Next

            objUtil = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Copies the free quantity into column 8 of the current order row on every keystroke. The grid
    ''' therefore tracks the editor even if focus leaves without validation.
    ''' </summary>
    Private Sub TxtFreeQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFreeQty.TextChanged
        grdOrder.set_TextMatrix(grdOrder.Row, 8, TxtFreeQty.Text)
    End Sub

    ''' <summary>
    ''' Delete clears the customer selection. The Validated handler then finds no selected item and
    ''' leaves the dependent lists untouched.
    ''' </summary>
    Private Sub CmbCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCustName.KeyDown
        If e.KeyCode = Keys.Delete Then
            CmbCustName.SelectedIndex = -1
            CmbCustName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs when a customer choice is confirmed. It reloads the tax forms for that customer, the
    ''' proforma customer list and, for plain invoices, the doctor list. For some transaction types
    ''' it also clears the order lines when the customer has changed.
    ''' </summary>
    Private Sub CmbCustName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.Validated
        Me.Cursor = Cursors.AppStarting
        Dim strDocNo() As String
        If CmbCustName.SelectedItem Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If CmbCustName.SelectedItem.col1 = "" Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
            ' In ADD mode the chosen customer's col3 value is stored in the global gStrLoc.
            If _StrMode = "ADD" Then
                gStrLoc = cmbCustCode.SelectedItem.col3
            End If

            Dim objUtil As New Utilities.Utilities
            Dim objbsOrderEntry As New bsOrderEntry
            Dim dsTaxForm As New DataSet
            If Not CmbCustName.SelectedItem Is Nothing Then
                If Not CmbCustName.SelectedItem.col1 = "" Then

                    ' Tax forms are fetched for the account id in col3 of the code combo. The
                    ' array on the next line fixes which dataset columns feed the combo, in that
                    ' order.
                    dsTaxForm = objbsOrderEntry.GetTaxForm(gStrLocCode, gStrCompCode, Me.cmbCustCode.SelectedItem.col3)

                    strDocNo = New String() {"TAX_FORM_NAME", "TAX_FORM_ID", "TAX_BASE", "TAX_RATE"}
                    objUtil.Fill_IBISCombo(CmbTaxForm, dsTaxForm, strDocNo)
                    objUtil = Nothing
                    objbsOrderEntry = Nothing
                End If
                'Fill proforma invoice customer from acc_master
                objbsOrderEntry = New bsOrderEntry
                objUtil = New Utilities.Utilities
                ' Emptied every time, so a stale proforma list never stays when proforma invoicing
                ' is off.
                cmbPfCustName.Items.Clear()
                If gstrIsProformaInvoice Then
                    Dim dsPcustomer As DataSet
                    dsPcustomer = New DataSet
                    dsPcustomer = objbsOrderEntry.GetAllAccMasters(gStrCompCode)
                    strDocNo = New String() {"ACC_NAME", "ACC_CODE", "ACC_ID", "LOC_ID"}
                    ' Keeps only accounts whose Loc_id equals col1 of the chosen customer, sorted
                    ' by name, and binds a copied table of that view.
                    dsPcustomer.Tables(1).DefaultView.RowFilter = "Loc_id='" & cmbCustCode.SelectedItem.col1 & "'"
                    dsPcustomer.Tables(1).DefaultView.Sort = "Acc_name"
                    objUtil.Fill_IBISCombo(cmbPfCustName, dsPcustomer.Tables(1).DefaultView.ToTable, strDocNo)
                    objbsOrderEntry = Nothing
                    objUtil = Nothing
                End If
            End If

            If gstrIsProformaInvoice Or TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then 'Only for GoodsRetun
                ' The Tag holds the index of the last customer handled here. Lines are wiped only
                ' when the index differs, so validating the same customer again keeps the entered
                ' products. For STN the product list is also emptied, since it depends on the
                ' customer.
                If Me.CmbCustName.Tag <> Me.CmbCustName.SelectedIndex.ToString Then
                    ' Leaves the grid with its header and one blank line. Every line column and
                    ' its editor is cleared so no product from the previous customer survives.
                    grdOrder.Rows = 2
                    grdOrder.Row = 1
                    grdOrder.set_TextMatrix(1, 2, "") 'Prod Code
                    grdOrder.set_TextMatrix(1, 3, "") 'product
                    grdOrder.set_TextMatrix(1, 4, "") 'prod_id
                    grdOrder.set_TextMatrix(1, 1, "") 'deal
                    grdOrder.set_TextMatrix(1, 7, "") 'Depot
                    grdOrder.set_TextMatrix(1, 19, "") 'ServNstock
                    grdOrder.set_TextMatrix(1, 9, "") 'Set Qty on grid
                    grdOrder.set_TextMatrix(1, 13, "")
                    grdOrder.set_TextMatrix(1, 19, "")
                    grdOrder.set_TextMatrix(1, 20, "")
                    grdOrder.set_TextMatrix(1, 21, "")
                    grdOrder.set_TextMatrix(1, 10, "") 'Set Amount
                    grdOrder.set_TextMatrix(1, 12, "")
                    grdOrder.set_TextMatrix(1, 18, "") 'Set Amount on grd
                    grdOrder.set_TextMatrix(1, 5, "")
                    grdOrder.set_TextMatrix(1, 6, "")
                    grdOrder.set_TextMatrix(1, 11, "")
                    CmbProduct.SelectedIndex = -1
                    TxtFreeQty.Text = "" 'Set Free Qty in Screen
                    TxtQty.Text = "" 'Set Qty in Screen
                    TxtSpPrice.Text = ""
                    If TranType = "STN" Then
                        CmbProduct.Items.Clear()
                    End If
                End If
                CmbCustName.Tag = Me.CmbCustName.SelectedIndex.ToString
            End If

            ' Only non-goods-return invoices go on to the doctor lookup; every other type jumps to
            ' Cont.
            If (TranType = "INV") AndAlso Not (gstrSubTranType.Contains("G")) Then
            Else
                GoTo Cont
            End If
            ' Doctors are reloaded only when the approval-mandatory free limit setting is the
            ' string "TRUE". The doctor label and combo are enabled only when at least one doctor
            ' row comes back.
            If gstrApprovalMandatoryFreeLimit = "TRUE" Then
                cmbDoctor.Items.Clear()
                cmbDoctor.Text = ""
                Dim dsDoctor As New DataSet
                Dim objbsDoctor As New WsOrderEntry.WsOrderEntry

                dsDoctor = objbsDoctor.GetDoctors(Trim(gStrLocCode), gStrCompCode, Me.cmbCustCode.SelectedItem.col3)

                If dsDoctor.Tables("DoctorInfo").Rows.Count > 0 Then
                    strDocNo = New String() {"ACC_NAME", "ACC_CODE", "ACC_ID"}
                    objUtil = New Utilities.Utilities
                    objUtil.Fill_IBISCombo(cmbDoctor, dsDoctor.Tables("DoctorInfo").DefaultView.ToTable, strDocNo)
                    lblDoctor.Enabled = True
                    cmbDoctor.Enabled = True
                End If
            End If
Cont:
            ' The line editors are shown only while adding or editing, never after a find.
            If _StrMode = "ADD" Or _StrMode = "EDIT" Then Me.SetControlVisible(True)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' When the grid scrolls, the editor values are committed into the current row and all editors
    ''' are hidden. The hide step at Exitpt runs even when no product is chosen, so editors never
    ''' float over the wrong row.
    ''' </summary>
    Private Sub grdOrder_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOrder.Scroll
        Try
            If CmbProduct.SelectedItem Is Nothing Then GoTo Exitpt
            If CmbProduct.SelectedItem.col1 = "" Then GoTo Exitpt

            ' Product combo columns map to the grid as col3 to code (2), Col2 to name (3), Col1 to
            ' id (4). Quantities pass through Val, so an empty box is stored as 0.
            grdOrder.set_TextMatrix(grdOrder.Row, 2, CmbProduct.SelectedItem.col3)
            grdOrder.set_TextMatrix(grdOrder.Row, 3, CmbProduct.SelectedItem.Col2)
            grdOrder.set_TextMatrix(grdOrder.Row, 4, CmbProduct.SelectedItem.Col1)
            grdOrder.set_TextMatrix(grdOrder.Row, 9, Val(TxtQty.Text))
            grdOrder.set_TextMatrix(grdOrder.Row, 8, Val(TxtFreeQty.Text))

            Dim objutil As New Utilities.Utilities
            grdOrder.set_TextMatrix(grdOrder.Row, 12, objutil.DateInUIFormat(Me.DtpDelDate.Value))
            objutil = Nothing

            grdOrder.set_TextMatrix(grdOrder.Row, 21, Val(TxtSpPrice.Text))

            ' Normalises the raw material flag in column 20: anything other than "Y", including
            ' blank, becomes "N".
            If grdOrder.get_TextMatrix(grdOrder.Row, 20) = "Y" Then  'Get the Raw Material Flag
                grdOrder.set_TextMatrix(grdOrder.Row, 20, "Y")
            Else
                grdOrder.set_TextMatrix(grdOrder.Row, 20, "N")
            End If
Exitpt:
            CmbProduct.Visible = False
            cmbProdCode.Visible = False
            TxtQty.Visible = False
            TxtFreeQty.Visible = False
            TxtSpPrice.Visible = False
            DtpDelDate.Visible = False
        Catch ex As Exception
            Me.txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the confirmed delivery date into column 12 of the current row, in the same UI date
    ''' format the scroll handler uses.
    ''' </summary>
    Private Sub DtpDelDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDelDate.Validated
        Try
            Dim objUtil As New Utilities.Utilities
            grdOrder.set_TextMatrix(grdOrder.Row, 12, objUtil.DateInUIFormat(Me.DtpDelDate.Value))
            objUtil = Nothing
        Catch ex As Exception
            Me.txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

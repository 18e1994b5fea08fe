#Region " Imports "

Imports System.Data.SqlClient
Imports System.Windows.Forms.Application
Imports System.Windows.Forms.Clipboard
Imports System.Drawing.Printing

#End Region

#Region " Order Entry "

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

#Region " Private Variables "

#End Region

#Region " Property Procedures "

    Public Property TranType() As String
        Get
            Return _strTranType
        End Get
        Set(ByVal value As String)
            _strTranType = value
        End Set
    End Property

#End Region

#Region " Functions and SUbs"

    ''' <summary>
    ''' Returns True unless bsOrderEntry.ValidateTransactDate hands back a non-empty message for
    ''' the login date. In that case the message is shown with dtLastStkDate in UI format,
    ''' CmdAdd is disabled and the result is False. An empty message leaves CmdAdd as it was;
    ''' nothing here ever re-enables it.
    ''' </summary>
    Private Function ValidateLastTransactDate() As Boolean
        Dim strMsg As String

        Dim dtLastStkDate As Date
        Dim objOrderEntryBusLayer As BusServices.bsOrderEntry
        Dim objUtilities As Utilities.Utilities
        Try
            ' Start from success so that any path that gets no message passes.
            ValidateLastTransactDate = True
            objOrderEntryBusLayer = New BusServices.bsOrderEntry
            objUtilities = New Utilities.Utilities
            strMsg = objOrderEntryBusLayer.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtLastStkDate, gStrLOBCode)
            If strMsg <> "" Then
                MsgBox(strMsg & " " & objUtilities.DateInUIFormat(dtLastStkDate), MsgBoxStyle.Information, "Error Message")
                CmdAdd.Enabled = False
                ValidateLastTransactDate = False
            End If
            objOrderEntryBusLayer = Nothing
            objUtilities = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            ' The error is rethrown as an ApplicationException carrying the message, the
            ' form's type name and the name of the method that threw. Callers therefore see
            ' one exception type whatever went wrong.
            Throw New System.ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Puts the form back to a blank entry: text and combos are emptied and the date pickers
    ''' return to the login date, unchecked. Then, from TranType and the flags, it works out
    ''' whether the category combo and Get Products button are usable.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtOrderNo.Text = ""
            txtOrderNo.ReadOnly = False

            DtpOrderDate.Enabled = True

            ' The value is reset even though the picker is unchecked, so checking it again
            ' starts at the login date.
            DtpOrderDate.Value = gStrLoginDate
            DtpOrderDate.Checked = False
            txtRefNo.Text = ""
            txtInformation.Text = ""
            DtpRefDate.Value = gStrLoginDate
            DtpRefDate.Checked = False
            CmbCustName.Text = ""
            CmbTaxForm.Text = ""
            cmbPfCustName.Text = ""
            CmbProduct.Visible = False
            cmbProdCode.Visible = False

            CmbCustName.SelectedIndex = -1
            cmbCustCode.SelectedIndex = -1
            ' Focus is set partway through the reset, so the cursor lands in the customer name
            ' combo once clearing ends.
            CmbCustName.Focus()
            CmbTaxForm.SelectedIndex = -1

            CmbProdCategory.SelectedIndex = -1
            cmbPfCustName.SelectedIndex = -1

            cmbFSO.Text = ""
            cmbFSO.SelectedIndex = -1

            chkSpecialPrice.Checked = False
            chkOctroi.Checked = False
            ChkIsSaleSTN.Checked = False
            ChkIsServiceSTN.Checked = False
            CmbStatus.Enabled = True
            CmbStatus.Text = ""
            ' Cuts the find grid to its first row, dropping every earlier result.
            flxFind.Rows = 1
            ' Going down to one row and back up to two drops all old order lines and leaves a
            ' single fresh empty row under the first.
            grdOrder.Rows = 1
            grdOrder.Rows = 2
            txtRemarks.Text = ""
            txtOrderValue.Text = ""
            TxtChqNo.Text = ""
            DtpDelDate.Value = gStrLoginDate
            ' The in-grid quantity, free quantity, delivery date and special price editors are
            ' hidden, just as the product combos are hidden above.
            TxtFreeQty.Visible = False
            TxtQty.Visible = False
            DtpDelDate.Visible = False
            TxtSpPrice.Visible = False
            chkInst.Checked = False

            cmbDoctor.SelectedIndex = -1
            CmbStatus.SelectedIndex = -1
            chkCashDisc.Checked = False
            txtchqAmt.Text = ""
            chkBilltoAgency.Checked = False

            ' For "INV", the category combo and Get Products are tied to
            ' gblnInvProdCategoryRequired. For other TranType values this block leaves their
            ' state unchanged.
            If TranType = "INV" Then
                If gblnInvProdCategoryRequired = True Then
                    CmdGetProducts.Enabled = True
                    CmbProdCategory.Enabled = True
                Else
                    CmdGetProducts.Enabled = False
                    CmbProdCategory.Enabled = False
                End If
            End If

            ' This runs after the "INV" block, so it overrides it. With TranType "INV",
            ' subtype "GN" and the category flag False, the block above disables both controls
            ' and this one re-enables them. "Or" and "And" here do not short-circuit, so
            ' gstrSubTranType.Contains is called for every TranType and gstrSubTranType must
            ' not be Nothing.
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                CmdGetProducts.Enabled = True
                CmbProdCategory.Enabled = True
            End If

            dblCashDiscPer = 0
            lblNoOfProducts.Text = "No.Of Products : "

            txtSpDisc.Text = ""
            txtBulkPurchDisc.Text = ""
            txtTradeDisc.Text = ""
            TxtCreditDays.Text = ""

            ' The doctor list on the order details stays hidden even after FillDoctors enables
            ' it.
            cmbDoctorList.Visible = False

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' First-time setup. It checks the order date (ClearForm unchecks it), then fills all lists
    ''' through FillCombos, then doctors, then the discount labels. Any failure in those calls
    ''' ends up in the Catch below and is rethrown with this form's name.
    ''' </summary>
    Private Sub LoadForm()
        Try
            _blnAddFlag = True
            DtpOrderDate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpOrderDate.Enabled = True
            DtpOrderDate.Checked = True
            DtpRefDate.Checked = False
            DtpDelDate.Value = gStrLoginDate
            FillCombos()
            ' Doctors are filled at load only for "INV" without "G", and only when
            ' gstrCustomerBasedDoctor equals "FALSE" in any letter case. Any other value,
            ' including an empty string, skips the fill here.
            If TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
                If UCase(gstrCustomerBasedDoctor) = "FALSE" Then
                    FillDoctors()
                End If
            End If
            GetDiscountName()
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only for "INV" without "G": fetches the location's DISCOUNT rows and renames three
    ''' labels from them. Rows whose ELE_ID is not "94", "95" or "96" are ignored. If an ID
    ''' repeats, the last row wins. There is no Try here, so errors go to LoadForm's handler.
    ''' </summary>
    Private Sub GetDiscountName()
        Dim dsDiscount As DataSet
        Dim objOrderEntryWS As New BusServices.WsOrderEntry.WsOrderEntry
        Dim i As Integer
        Dim strDisc As String
        Dim strBulkDisc As String
        Dim strTradeDisc As String
        Dim drDiscountData As DataRow
        If TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
            dsDiscount = objOrderEntryWS.GetDiscountName(gStrLocCode)
            If dsDiscount.Tables("DISCOUNT").Rows.Count > 0 Then
                For i = 0 To dsDiscount.Tables("DISCOUNT").Rows.Count - 1
                    drDiscountData = dsDiscount.Tables("DISCOUNT").Rows(i)
                    If drDiscountData("ELE_ID") = "94" Then
                        ' Shortens the name, then proper-cases it. "TRADE DISCOUNT %" becomes
                        ' "TRADE Disc %" and then "Trade Disc %". Replace is case-sensitive,
                        ' so "Trade discount" is left as is and shows as "Trade Discount".
                        strTradeDisc = Replace(CType(drDiscountData("Ele_NAME"), String), "DISCOUNT", "Disc")
                        LblTradeDiscPer.Text = StrConv(strTradeDisc, vbProperCase)
                    ElseIf drDiscountData("ELE_ID") = "95" Then
                        strDisc = Replace(CType(drDiscountData("ELE_NAME"), String), "DISCOUNT", "Disc")
                        LblSpDisc.Text = StrConv(strDisc, vbProperCase)
                    ElseIf drDiscountData("ELE_ID") = "96" Then
                        strBulkDisc = Replace(CType(drDiscountData("ELE_NAME"), String), "DISCOUNT", "Disc")
                        LblBulkPurchaseDisc.Text = StrConv(strBulkDisc, vbProperCase)
                    End If
                    drDiscountData = Nothing
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every selection list for the current mode. "STN" and "INV" with "G" list branch
    ''' locations filtered by state; other "INV" subtypes list accounts. Product categories come
    ''' next, then, when flags allow, the full product list and the cmbFSO list. Each call's
    ''' ErrorMessage on the service object is shown in a message box but does not stop the load.
    ''' </summary>
    Private Sub FillCombos()
        Dim dsCities As DataSet
        Dim dsCategory As DataSet
        Dim dsAccounts As DataSet
        Dim objOrderEntryBusLayer As BusServices.bsOrderEntry
        'Declare object of WebService
        Dim objOrderEntryWS As BusServices.WsOrderEntry.SndOrderEntry
        Dim strCityField() As String
        Dim strDisplayCityField() As String
        Dim strAreaField() As String
        Dim strDisplayAreaField() As String

        Dim strCategoryField() As String
        Dim objUtilities As Utilities.Utilities
        Try

            dsCities = New DataSet
            dsCategory = New DataSet
            dsAccounts = New DataSet
            objOrderEntryBusLayer = New BusServices.bsOrderEntry
            objOrderEntryWS = New BusServices.WsOrderEntry.SndOrderEntry
            ' Cleared before the calls, and again after the first block, so that a message
            ' already shown is not repeated after the next call.
            objOrderEntryWS.ErrorMessage = ""

            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                dsCities = objOrderEntryBusLayer.GetLocMaster(gStrLOBCode, gStrLocCode, gStrCompCode)
                If objOrderEntryWS.ErrorMessage <> "" Then
                    MsgBox(objOrderEntryWS.ErrorMessage, MsgBoxStyle.Information, "Message")
                End If
            ElseIf TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                dsCities = objOrderEntryBusLayer.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objOrderEntryWS)
                If objOrderEntryWS.ErrorMessage <> "" Then
                    MsgBox(objOrderEntryWS.ErrorMessage, MsgBoxStyle.Information, "Message")
                End If
            End If
            objOrderEntryWS.ErrorMessage = ""

            ' The category type sent depends on mode: gstrCategoryType for the location path,
            ' gstrInvProdCategory for accounts. gstrTaxOnProductCategory is sent either way.
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                dsCategory = objOrderEntryBusLayer.GetProductCatg(gstrCategoryType, gstrTaxOnProductCategory)
            Else
                dsCategory = objOrderEntryBusLayer.GetProductCatg(gstrInvProdCategory, gstrTaxOnProductCategory)
            End If
            If objOrderEntryWS.ErrorMessage <> "" Then
                MsgBox(objOrderEntryWS.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If

            objUtilities = New Utilities.Utilities
            With objUtilities
                If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                    ' Both combos get the same four columns but with a different first column.
                    ' The name combo leads with LOC_NAME and the code combo with LOC_ID.
                    strDisplayCityField = New String(3) {"LOC_NAME", "LOC_ID", "LOC_ACC_ID", "LOC_STATE"}
                    strCityField = New String(3) {"LOC_ID", "LOC_NAME", "LOC_ACC_ID", "LOC_STATE"}
                    Dim strSenderState As String
                    ' The sender's own state is read from the first row of SND_LOC_STATE, so
                    ' that table must hold at least one row or the load fails into the Catch.
                    strSenderState = CStr(dsCities.Tables("SND_LOC_STATE").Rows(0)("LOC_STATE"))
                    dsCities.Tables(0).DefaultView.Sort = "LOC_ID"
                    ' "INV" with "G" lists locations in other states; "STN" lists only
                    ' locations in the sender's state. If the sender state is "X", "STN" shows
                    ' LOC_STATE = 'X' and "INV"/"G" shows all others. When
                    ' gstrFillAlllocationInSTN is True, neither filter is set and every
                    ' location appears.
                    If TranType = "INV" And gstrSubTranType.Contains("G") Then
                        If gstrFillAlllocationInSTN = False Then
                            dsCities.Tables(0).DefaultView.RowFilter = "LOC_STATE <> '" & strSenderState & "'"
                        End If
                    Else
                        If gstrFillAlllocationInSTN = False Then
                            dsCities.Tables(0).DefaultView.RowFilter = "LOC_STATE = '" & strSenderState & "'"
                        End If
                    End If

                    ' ToTable copies the sorted, filtered view, so both combos get the same
                    ' rows in LOC_ID order, each from its own table.
                    .Fill_IBISCombo(CmbCustName, dsCities.Tables(0).DefaultView.ToTable, strDisplayCityField)
                    .Fill_IBISCombo(cmbCustCode, dsCities.Tables(0).DefaultView.ToTable, strCityField)
                Else
                    If TranType = "INV" AndAlso gstrSubTranType.Contains("G") = False Then
                        CmbCustName.DropDownWidth = 300
                        ' Five widths for the five account columns; ACC_ID, CUST_TYPE_ID and
                        ' Octroi get width 0.
                        CmbCustName.ColumnWidth = "250;100;0;0;0"
                        If gblnCustomerCitywise = False Then
                            strAreaField = New String(4) {"ACC_NAME", "ACC_CODE", "ACC_ID", "CUST_TYPE_ID", "Octroi"}
                            strDisplayAreaField = New String(4) {"ACC_CODE", "ACC_NAME", "ACC_ID", "CUST_TYPE_ID", "Octroi"}
                            dsCities.Tables(0).DefaultView.Sort = "ACC_CODE"
                            ' Subtype "SI" lists every account. Any other subtype, for example
                            ' "AB", lists only rows with CUST_TYPE_ID= 'AB'.
                            If gstrSubTranType <> "SI" Then
                                dsCities.Tables(0).DefaultView.RowFilter = " CUST_TYPE_ID= '" & gstrSubTranType & "' "
                            End If

                            .Fill_IBISCombo(CmbCustName, dsCities.Tables(0).DefaultView.ToTable, strAreaField)
                            .Fill_IBISCombo(cmbCustCode, dsCities.Tables(0).DefaultView.ToTable, strDisplayAreaField)
                        Else
                            strAreaField = New String(4) {"ACC_NAME_CITY", "ACC_CODE", "ACC_ID", "CUST_TYPE_ID", "Octroi"}
                            strDisplayAreaField = New String(4) {"ACC_CODE", "ACC_NAME_CITY", "ACC_ID", "CUST_TYPE_ID", "Octroi"}
                            ' The city-wise list is sorted by account name instead of code,
                            ' and shows ACC_NAME_CITY in place of ACC_NAME.
                            dsCities.Tables(0).DefaultView.Sort = "ACC_NAME"
                            If gstrSubTranType <> "SI" And gstrSubTranType <> "GN" Then
                                dsCities.Tables(0).DefaultView.RowFilter = " CUST_TYPE_ID= '" & gstrSubTranType & "' "
                            End If
                            .Fill_IBISCombo(CmbCustName, dsCities.Tables(0).DefaultView.ToTable, strAreaField)
                            .Fill_IBISCombo(cmbCustCode, dsCities.Tables(0).DefaultView.ToTable, strDisplayAreaField)
                        End If
                    End If
                End If
                ' Categories give name and ID; the two empty names fill the four column slots.
                strCategoryField = New String(3) {"PROD_ANAL_NAME", "PROD_ANAL_ID", "", ""}

                .Fill_IBISCombo(CmbProdCategory, dsCategory, strCategoryField)
            End With
            ' The full product list is loaded only for "INV" without "G" when no category is
            ' required. Otherwise no products are loaded here, and ClearForm leaves the
            ' category combo and Get Products enabled for that mode.
            If TranType = "INV" And gblnInvProdCategoryRequired = False And gstrSubTranType.Contains("G") = False Then
                'To get Product Combobox
                Dim dsProducts As DataSet
                dsProducts = New DataSet
                dsProducts = objOrderEntryBusLayer.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode, "", gStrLocCode)
                If objOrderEntryWS.ErrorMessage <> "" Then
                    MsgBox(objOrderEntryWS.ErrorMessage, MsgBoxStyle.Information, "Message")
                End If
                ' A copy of the product list is written to Product.xml under
                ' gstrFilePath_IbisParameter; Delete_XMLFile is called when the form closes.
                dsProducts.WriteXml(gstrFilePath_IbisParameter & "Product.xml")
                With objUtilities
                    CmbProduct.ColumnWidth = "300;100;0;0"
                    strCategoryField = New String(3) {"PROD_NAME", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}

                    .Fill_IBISCombo(CmbProduct, dsProducts, strCategoryField)

                    cmbProdCode.ColumnWidth = "100;300;0;0"
                    ' "PROD_NAMe" still finds PROD_NAME, because DataTable column lookup by
                    ' name ignores case when only one column matches.
                    strCategoryField = New String(3) {"PROD_CODE", "PROD_NAMe", "PROD_ID", "BATCH_ITEM"}
                    ' The code combo gets its own copied table rather than the one behind
                    ' CmbProduct.
                    .Fill_IBISCombo(cmbProdCode, dsProducts.Tables(0).DefaultView.ToTable.Copy(), strCategoryField)
                End With
            End If

            ' cmbFSO is filled only for "INV" without "G" and when gstrFSOInOrderEntry is
            ' "TRUE" in any case. An empty FSO table leaves the combo as it was.
            If TranType = "INV" And UCase(gstrFSOInOrderEntry) = "TRUE" And gstrSubTranType.Contains("G") = False Then
                Dim dsFSO As New DataSet
                dsFSO = objOrderEntryBusLayer.GetFSO(gStrCompCode, gStrLOBCode, gstrLastMarketingAttribute)
                If dsFSO.Tables("FSO").Rows.Count > 0 Then
                    Dim strFSOField() As String
                    cmbFSO.ColumnWidth = "200;100;0;0"
                    strFSOField = New String(2) {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                    objUtilities.Fill_IBISCombo(cmbFSO, dsFSO, strFSOField)
                End If
                dsFSO = Nothing
            End If
            objOrderEntryBusLayer = Nothing
            dsCities = Nothing
            dsAccounts = Nothing
            dsCategory = Nothing
            objUtilities = Nothing
            objOrderEntryWS = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads cmbDoctor from scratch with the doctors for the trimmed location code and
    ''' enables it. When gstrDoctorListOnOrderDetails allows, the same rows and columns also
    ''' fill cmbDoctorList. LoadForm is the caller shown here.
    ''' </summary>
    Private Sub FillDoctors()
        Try
            Dim objBonusMasterBusLayer As New BusServices.bsBonusMaster
            Dim dsDoctor As New DataSet
            Dim strDoctorField() As String
            Dim u As New Utilities.Utilities

            cmbDoctor.Text = ""
            cmbDoctor.Items.Clear()

            dsDoctor = objBonusMasterBusLayer.GetDoctors(Trim(gStrLocCode), gStrCompCode)
            strDoctorField = New String(2) {"ACC_NAME", "ACC_CODE", "ACC_ID"}
            u.Fill_IBISCombo(cmbDoctor, dsDoctor, strDoctorField)
            lblDoctor.Enabled = True
            cmbDoctor.Enabled = True

            ' CBool needs a string such as "True" or "False" (any case) or a number. Anything
            ' else throws and is rethrown by the Catch. "And" does not short-circuit, so
            ' gstrSubTranType must be set too.
            If CBool(gstrDoctorListOnOrderDetails) = True And gstrSubTranType.Contains("G") = False Then
                u.Fill_IBISCombo(cmbDoctorList, dsDoctor, strDoctorField)
                lblDoctor.Enabled = True
                ' Enabling does not show cmbDoctorList; ClearForm keeps it hidden.
                cmbDoctorList.Enabled = True
            End If

            objBonusMasterBusLayer = Nothing
            dsDoctor = Nothing
            u = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region

#Region " Form Events "

    ''' <summary>
    ''' On close: delete the XML file(s), give the main menus back through Main.EnableMenus,
    ''' then dispose the form. Errors here are shown in a message box and not rethrown, since
    ''' the form is already closing.
    ''' </summary>
    Private Sub FrmOrderEntry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Delete_XMLFile()
            Main.EnableMenus(Me)
            Me.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

End Class

#End Region

Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form




    Private Sub FrmCRDE_InstiNew_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Maps control characters to buttons: code 1 (Ctrl+A) adds and 19 (Ctrl+S) saves, each only
    ''' when that button is visible. Code 18 (Ctrl+R) always runs the cancel handler, which clears
    ''' the form.
    ''' </summary>
    Private Sub FrmCRDE_InstiNew_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then ''Add
            If cmdAdd.Visible Then cmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then ''Save
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then ''Find
            If cmdFind.Visible Then
            End If
        ElseIf Asc(e.KeyChar) = 18 Then ''Quit
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Order matters. Rights are read before SetRights narrows them, and the lists are filled
    ''' before CmdCancel_Click clears their selections. The clear then sets the buttons from the
    ''' final rights flags.
    ''' </summary>
    Private Sub FrmCRDE_InstiNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim BsCribPrice As New BusServices.bsMiscelleanous
            Dim bsPriceDiff As New BusServices.bsMiscelleanous

            Dim strFilePathName As String = (gstrFilePath_IbisParameter + "IbisParameters.xml")
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' The flag is True only when its text is TRUE in any case, so a missing one gives False.
            gblnSchemeDiscCustomerwise = UCase(BsCribPrice.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSchemeDiscCustomerwise", gstrFilePath_IbisParameter + "IbisParameters.xml", "")) = "TRUE"
            gstrIntDBNTOnChqDt = BsCribPrice.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIntDBNTOnChqDt", gstrFilePath_IbisParameter + "IbisParameters.xml", "")
            gstrPriceDiff = bsPriceDiff.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPriceDiff", strFilePathName, "")
            PricediffrenceInvDateLogindateDiff = Val(bsPriceDiff.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "PricediffrenceInvDateLogindateDiff", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))

            Call SetRights()
            Call FillCombo()
            'fill treating doctors

            Call FillDoctors()


            ' Clearing through the cancel handler resets every control and sets button states. An
            ' error inside it is shown in a message box by that handler and never reaches this
            ' catch.
            Call CmdCancel_Click(sender, e)
            cmdAddProduct.Enabled = False

        Catch ex As Exception
            ' Errors are reported only in the information box. The form stays open with whatever
            ' was filled before the failure.
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Fills the customer pair and the product pair. A failure is rethrown as an
    ''' ApplicationException carrying the form type and failing method name, which Load's catch then
    ''' shows.
    ''' </summary>
    Public Sub FillCombo()
        Dim dstSchCust As New DataSet   ''Fill from hqAccounts to combo
        Dim dstCust As New DataSet

        Dim bsStockAdjust As New BusServices.bsStockAdjustment
        Dim bsMiscel As New BusServices.bsMiscelleanous
        Dim bsFRC As New BusServices.bsFrcStandAlone
        Dim bsSales As New BusServices.bsOrderEntry
        Dim WsSales As New BusServices.WsOrderEntry.SndOrderEntry
        Dim UtilityObj As New Utilities.Utilities
        Dim strCustNameCols() As String
        Dim strCustCodeCols() As String

        Try
            dstSchCust = bsFRC.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", "D", "%", False)
            ' With no customer rows, neither customer list is filled, and both keep any items they
            ' had.
            If dstSchCust.Tables("SND_CUSTOMER").Rows.Count > 0 Then
                With UtilityObj
                    ' When the citywise parameter reads TRUE in any letter case, the name list
                    ' shows ACC_NAME_CITY instead of ACC_NAME. The code list's second column
                    ' follows the same choice, so the COL2 copied into the name list's text
                    ' matches what it displays.
                    If UCase(bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter + "IbisParameters.xml", "")) = "TRUE" Then
                        strCustNameCols = New String() {"ACC_NAME_CITY", "ACC_CODE", "acc_id", "CUST_TYPE_ID"}
                        strCustCodeCols = New String() {"ACC_CODE", "ACC_NAME_CITY", "acc_id", "CUST_TYPE_ID"}
                    Else
                        strCustNameCols = New String() {"ACC_NAME", "ACC_CODE", "acc_id", "CUST_TYPE_ID"}
                        strCustCodeCols = New String() {"ACC_CODE", "ACC_NAME", "acc_id", "CUST_TYPE_ID"}
                    End If
                    .Fill_IBISCombo(CmbCustName, dstSchCust, strCustNameCols)
                    ' The name list keeps the table's own row order. Sorting the default view and
                    ' copying it with ToTable gives the code list a separate table ordered by
                    ' ACC_CODE. The two lists' indexes therefore do not line up, and the handlers
                    ' sync them by text rather than by index.
                    dstSchCust.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(cmbCustCode, dstSchCust.Tables(0).DefaultView.ToTable(), strCustCodeCols)
                End With
            End If


            mdstHoProduct = bsSales.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode, "", gStrLocCode)
            If mdstHoProduct.Tables(0).Rows.Count > 0 Then
                ' Both product lists show one table, names in this list and codes in the other,
                ' with PROD_ID as the value. SelectedValue therefore gives the product id from
                ' either list.
                CmbProdName.DataSource = mdstHoProduct.Tables("HO_PROD_MAST")
                CmbProdName.ValueMember = "PROD_ID"
                CmbProdName.DisplayMember = "PROD_NAME"
                ' Binding selects the first row, so the index is reset to leave no product chosen.
                CmbProdName.SelectedIndex = -1

                CmbProdCode.DataSource = mdstHoProduct.Tables("HO_PROD_MAST")
                CmbProdCode.ValueMember = "PROD_ID"
                CmbProdCode.DisplayMember = "PROD_CODE"

                CmbProdCode.SelectedIndex = -1
            End If


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Only ever narrows rights. When gblnCNDNRequest is False and approval rows exist, it filters
    ''' them to DOC_TYPE C with sub type C000017. If the form's reason type is also C000017 and a
    ''' row matches, add and save are turned off.
    ''' </summary>
    Private Sub SetRights()
        'checking rights
        Try
            Dim dstRights As New DataSet
            Dim WsLoginData As New BusServices.WsLoginData.WsLoginData
            dstRights = WsLoginData.GetApprovalReasons(gStrCompCode, gStrLOBCode, gStrLocCode)
            If gblnCNDNRequest = False And dstRights.Tables("Approval").Rows.Count > 0 Then
                With dstRights.Tables("Approval")
                    ' Example: reason type C000017 with one matching approval row disables Add and
                    ' Save, while reason type C000004 leaves both flags untouched here.
                    .DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000017'"
                    If gstrCDReasonType = "C000017" And (.DefaultView.Count > 0) Then
                        mblnCanAdd = False
                        mblnCanSave = False
                    End If
                End With
            End If
        Catch ex As Exception
            ' The error is shown but not rethrown, so Load carries on with the rights as
            ' SetRightsAndlabels1 left them.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The single reset path, used by Load and the cancel button. It empties entries, lists, grids
    ''' and work tables, then sets the buttons from the rights flags and the reason type.
    ''' </summary>
    Public Sub ClearForm()
        ' Always True here, so button states depend only on the rights flags and gstrCDReasonType.
        Dim boolEnable As Boolean = True
        Try
            '' clears all the form elements
            DtpDocDate.Value = gStrLoginDate
            DtpDocDate.Checked = False
            DtpRefDate.Value = gStrLoginDate
            DtpRefDate.Checked = False
            txtDocNo.Clear()
            txtRefNo.Clear()
            txtRemark.Clear()
            ' Setting a customer list to -1 raises its SelectedIndexChanged handler, whose
            ' empty-selection branch also blanks the partner list.
            CmbCustName.SelectedIndex = -1
            CmbCustName.Text = ""
            cmbCustCode.SelectedIndex = -1
            cmbCustCode.Text = ""
            CmbInvoice.SelectedIndex = -1
            CmbInvoice.Text = ""
            CmbDoctors.SelectedIndex = -1
            CmbDoctors.Text = ""

            CmbBatch.SelectedItem = -1
            CmbBatch.Text = ""
            CmbDoctors.SelectedIndex = -1
            CmbDoctors.Text = ""

            CmbProdCode.SelectedIndex = -1
            CmbProdCode.Text = ""
            CmbProdName.SelectedIndex = -1
            CmbProdName.Text = ""

            dgrdView.Refresh()
            ' The view grid also loses its columns, so its next load rebuilds the layout. The
            ' element and find grids keep their columns and lose only rows.
            dgrdView.DataSource = Nothing
            dgrdView.Rows.Clear()
            dgrdView.Columns.Clear()
            dgElement.Refresh()
            dgElement.DataSource = Nothing
            dgElement.Rows.Clear()
            dgFind.Refresh()
            dgFind.DataSource = Nothing
            dgFind.Rows.Clear()

            dtInvDetails = Nothing
            dtInvDetails = New DataTable
            mdtTaxDataProductWise = Nothing
            mdtTaxDataProductWise = New DataTable


            tbCNDN.SelectedTab = tbDetails
            txtInformation.Clear()
            txtBalanceQty.Clear()
            txtSPPrice.Clear()
            cmdAddProduct.Enabled = False
            CmbProdCode.Enabled = True
            CmbProdName.Enabled = True
            ' Unbinding empties the reference, batch and invoice lists. The reference list is
            ' refilled only when a doctor is validated.
            cmbRefNo.DataSource = Nothing
            CmbBatch.DataSource = Nothing
            CmbInvoice.DataSource = Nothing
            rdbQuotation.Checked = True
            txtInvQty.Text = ""
            txtInvFQty.Text = ""
            DtpDocDate.Enabled = True
            txtDocNo.Enabled = True
            txtRefNo.Enabled = True
            DtpRefDate.Enabled = True
            cmbCustCode.Enabled = True
            txtDocNo.ReadOnly = False
            ' Save always starts disabled after a clear. Reason type C000004 also disables Add
            ' regardless of rights. Example: with add and find rights and any other reason type,
            ' Add and Find are enabled.
            If gstrCDReasonType <> "C000004" Then
                cmdAdd.Enabled = boolEnable And mblnCanAdd
                cmdFind.Enabled = boolEnable And mblnCanFind
                CmdSave.Enabled = False
            Else
                cmdAdd.Enabled = False
                CmdSave.Enabled = False
                cmdFind.Enabled = boolEnable And mblnCanFind

            End If
            lblInvocie.ForeColor = Color.Black
            mblnAddFlag = False
            cmdCalculate.Enabled = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Has no error handling of its own, so a failure goes up to Load's catch. If the first table
    ''' has no rows, the doctor list is left unbound.
    ''' </summary>
    Private Sub FillDoctors()
        Dim WSCDMiscelleanous As New BusServices.WsBonusMaster.WsBonusMaster
        Dim dtsDOC As New DataSet

        dtsDOC = WSCDMiscelleanous.GetDoctors(gStrLocCode, gStrCompCode)

        If dtsDOC.Tables(0).Rows.Count > 0 Then
            CmbDoctors.DataSource = dtsDOC.Tables("DoctorInfo")
            CmbDoctors.ValueMember = "ACC_ID"
            CmbDoctors.DisplayMember = "ACC_NAME"
            CmbDoctors.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Only clears the form; it does not close it.
    ''' </summary>
    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Try

            Call ClearForm()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the invoice data for one customer id, for the current location, line of business,
    ''' company and year. Failures are rethrown with the form and method names.
    ''' </summary>
    Public Function GetInvoiceDst(strCustId As String) As DataSet
        'to get invoices specific to customer
        Dim dstData As DataSet
        Try
            Dim bsCDMisc As New BusServices.bsCDMiscelleanous
            dstData = bsCDMisc.OpenData(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, strCustId)
            bsCDMisc = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Me.Cursor = Cursors.Default
        Return dstData
    End Function

    ''' <summary>
    ''' Runs when focus leaves the doctor list with a doctor chosen. It passes the customer item's
    ''' COL3, the doctor id and the chosen product id. With no customer selected, reading COL3
    ''' throws, and the message box shows that error.
    ''' </summary>
    Private Sub CmbDoctors_Validated(sender As Object, e As EventArgs) Handles CmbDoctors.Validated
        Dim dtsData As New DataSet
        Dim WSCDMiscelleanous As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
        Try
            If (CmbDoctors.SelectedItem IsNot Nothing) Then
                dtsData = WSCDMiscelleanous.GetSPPriceRefNo(CStr(cmbCustCode.SelectedItem.COL3), CStr(CmbDoctors.SelectedValue), CStr(CmbProdName.SelectedValue))
                ' When no reference numbers come back, the list is emptied.
                If dtsData.Tables(0).Rows.Count > 0 Then
                    cmbRefNo.DataSource = dtsData.Tables("RefNo")
                    cmbRefNo.ValueMember = "REF_NO"
                    cmbRefNo.DisplayMember = "REF_NO"
                    cmbRefNo.SelectedIndex = -1
                Else
                    cmbRefNo.DataSource = Nothing
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
        dtsData = Nothing
    End Sub

    Private Sub cmbProdCode_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CmbProdCode.SelectionChangeCommitted
        Dim strProdName As String
        ' Reads the name from the bound table row at the code list's index. This holds because
        ' both product lists use the same unsorted table, so an index is the same row in each.
        ' The name list is then set to that same index.
        strProdName = CStr(CType(CmbProdCode.DataSource, DataTable).Rows(CmbProdCode.SelectedIndex)("Prod_Name"))
        'sets item name
        CmbProdName.SelectedIndex = CmbProdCode.SelectedIndex
    End Sub

    Private Sub cmbProdName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbProdName.SelectedIndexChanged
    End Sub

    Private Sub cmbProdCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbProdCode.SelectedIndexChanged
    End Sub
    Private Sub cmbProdName_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CmbProdName.SelectionChangeCommitted
        Dim strProdCode As String
        ' Mirror of the code handler: the code list is set to the name list's row index.
        strProdCode = CStr(CType(CmbProdName.DataSource, DataTable).Rows(CmbProdName.SelectedIndex)("Prod_Code"))
        'sets itemCode
        CmbProdCode.SelectedIndex = CmbProdName.SelectedIndex
    End Sub
    ''' <summary>
    ''' Copies the code item's COL2 into the name list's text. Clearing the code also clears the
    ''' name list, so neither list is left holding the other customer's value.
    ''' </summary>
    Private Sub cmbCustCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            ''To Display Associated Name
            If cmbCustCode.SelectedItem IsNot Nothing Then
                CmbCustName.Text = CStr(cmbCustCode.SelectedItem.COL2)
            Else
                CmbCustName.SelectedIndex = -1
                CmbCustName.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Messsage")

        End Try

    End Sub

    ''' <summary>
    ''' Writes the name item's COL2 into the code list's text. When the item's col1 is not empty, it
    ''' then stores the code list's resulting index in Tag as text.
    ''' </summary>
    Private Sub CmbCustName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCustName.SelectedIndexChanged
        Try
            If Not CmbCustName.SelectedItem Is Nothing Then
                cmbCustCode.Text = CStr(CmbCustName.SelectedItem.COL2) '' Assigns The Associated Code

                If CmbCustName.SelectedItem.col1 <> "" Then
                    ' Tag holds the index as a string, so -1 is stored when the typed code matched
                    ' no item.
                    CmbCustName.Tag = cmbCustCode.SelectedIndex.ToString
                End If
            Else
                cmbCustCode.SelectedIndex = -1
                cmbCustCode.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Messsage")
        End Try

    End Sub
End Class

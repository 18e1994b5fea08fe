Imports System.Data.SqlClient
Imports DosPrinting.Class1
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Math

Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

#Region "Form Open Close Methods"

    Private Sub FrmCNDN_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Re-enables the main menus once this form closes.
        Call Main.EnableMenus(Me)
    End Sub
    ''' <summary>
    ''' Runs in a fixed order: rights, parameter values, title, labels, approval checks, combos,
    ''' mandatory colours, find-grid layout, then a reset through the cancel handler. Any exception
    ''' is shown in the information box and a message box, and every later step is skipped. Because
    ''' FillCombo rethrows, a failed service call leaves mandatory colours and the grid layout
    ''' unset.
    ''' </summary>
    Private Sub FrmCNDN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dstCD As DataSet
            Dim bsMiscel As New BusServices.bsMiscelleanous
            dstCD = New DataSet
            Dim strSysPath As String
            strSysPath = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Fills the rights flags. SetRights runs afterwards, so its approval checks can still
            ' clear Add and Save.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            gstrPrintingCompCode = bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strSysPath, "")
            gblnApprovalForMiscCRNote = UCase(bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscCRNote", strSysPath, "")) = "TRUE"
            gblnApprovalForMiscDBNote = UCase(bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscDBNote", strSysPath, "")) = "TRUE"
            gstrEnableDocDateForUsers = bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrEnableDocDateForUsers", strSysPath, "")
            gstrAllowDecimalInQty = bsMiscel.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", strSysPath, "")
            ' Title is chosen by reason type, then sub type, then request flag. For example,
            ' "C000001" with "GS" and no request gives "Credit Note - Miscellaneous With Tax".
            ' Combinations not listed, such as "D000001" with "CN" or any other reason code, keep
            ' the designer title. sender is the form itself because this handles MyBase.Load.
            If gstrCDReasonType = "D000001" Then
                If gstrSubTranType = "DN" Then
                    If gblnCNDNRequest = True Then
                        sender.text = "Debit Note - (Miscellaneous Request With No Tax)"
                    Else
                        sender.text = "Debit Note - Miscellaneous With No Tax"
                    End If
                ElseIf gstrSubTranType = "GS" Then
                    If gblnCNDNRequest = True Then
                        sender.text = "Debit Note - (Miscellaneous Request With Tax)"
                    Else
                        sender.text = "Debit Note - Miscellaneous With Tax"
                    End If
                End If
            ElseIf gstrCDReasonType = "C000001" Then
                If gstrSubTranType = "CN" Then
                    If gblnCNDNRequest = True Then
                        sender.text = "Credit Note - (Miscellaneous Request With No Tax)"
                    Else
                        sender.text = "Credit Note - Miscellaneous With No Tax"
                    End If
                ElseIf gstrSubTranType = "GS" Then
                    If gblnCNDNRequest = True Then
                        sender.text = "Credit Note - (Miscellaneous Request With Tax)"
                    Else
                        sender.text = "Credit Note - Miscellaneous With Tax"
                    End If
                End If
            ElseIf gstrCDReasonType = "D000099" Then
                If gblnCNDNRequest = True Then
                    sender.text = " Job Work Service Invoice Request"
                Else
                    sender.text = " Job Work Service Invoice"
                End If
            End If
            ' Job-work forms relabel the invoice and code fields and preset the code box. Other
            ' forms restore the invoice and HSN labels and hide the product grid.
            If gblnJobWorkInvoice = True Then
                lblInvocie.Text = "Delivery Challan"
                lblCode.Text = "SAC Code"
                txtHSNCode.Text = "998843"
                dgrdDCProductList.Visible = True
            Else
                lblInvocie.Text = "Invoice"
                lblCode.Text = "HSN Code"
                dgrdDCProductList.Visible = False
            End If

            SetRights()
            FillCombo()
            SetMandatory()
            FlxSettingLoad(dstCD)
            ' Reuses the cancel handler with load's own arguments to bring the form to its
            ' starting state.
            Call CmdCancel_Click(sender, e)
        Catch Exp As Exception
            txtInformation.Text = Exp.Message
            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the configured approval reasons. When this is not a request and rows exist, each
    ''' block filters the default view to one doc type and sub type pair. If the form's reason type
    ''' equals that sub type and a row remains, Add and Save are cleared. Example: reason type
    ''' "D000002" with one Approval row of DOC_TYPE 'D' and DOC_SUB_TYPE 'D000002' turns both flags
    ''' off. Reason types not listed, such as "D000099", are never affected. Errors are shown rather
    ''' than rethrown, so load carries on.
    ''' </summary>
    Private Sub SetRights()
        Try
            Dim dstApproval As DataSet
            dstApproval = New DataSet
            Dim bswebApproval As New BusServices.WsLoginData.WsLoginData
            dstApproval = bswebApproval.GetApprovalReasons(gStrCompCode, gStrLOBCode, gStrLocCode)
            ' And does not short-circuit, so the Approval table is read even for requests. If the
            ' table is absent the lookup yields Nothing, and the resulting error is caught below.
            If gblnCNDNRequest = False And dstApproval.Tables("Approval").Rows.Count > 0 Then

                ' Each RowFilter assignment replaces the previous one, so each Count reflects only
                ' the current pair.
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000001'"
                If gstrCDReasonType = "C000001" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000002'"
                If gstrCDReasonType = "C000002" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000003'"
                If gstrCDReasonType = "C000003" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000005'"
                If gstrCDReasonType = "C000005" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000017'"
                If gstrCDReasonType = "C000017" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D'"

                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000001'"
                If gstrCDReasonType = "D000001" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000002'"
                If gstrCDReasonType = "D000002" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000003'"

                If gstrCDReasonType = "D000003" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000004'"
                If gstrCDReasonType = "D000004" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False

                    mblnCanSave = False
                End If

            End If

        Catch Exp As Exception
            txtInformation.Text = Exp.Message
            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Resets every input, clears both grids and returns to the details tab. Add and Find follow
    ''' the rights flags, and Save is always turned off. Errors are rethrown with the form type and
    ''' failing method name appended.
    ''' </summary>
    Public Sub ClearForm()
        ' Always True here, so the button states depend only on the rights flags and the approval
        ' override.
        Dim blnEnabledCommandButton = True
        Try
            txtDocNo.Clear()
            ' No note is open now: the DOS print has none (txtDocNo.Tag) until one is found or saved.
            txtDocNo.Tag = Nothing
            dtpDocDate.Checked = False
            dtpDocDate.Enabled = True

            dtpDocDate.Checked = False

            txtRefNo.Clear()
            dtpRefDate.Checked = False

            cmbCustomer.Text = ""
            cmbCustomer.SelectedIndex = -1

            lblInvocie.ForeColor = Color.Black

            cmbMiscReason.Text = ""
            cmbMiscReason.SelectedIndex = -1

            cmbInvoice.Text = ""
            cmbInvoice.SelectedIndex = -1
            txtInformation.Text = ""
            txtAmount.Clear()
            txtRemark.Clear()
            txtBaseAmount.Clear() : txtCGST.Clear() : txtSGST.Clear() : txtIGST.Clear() : txtGSTPer.Clear()
            txtHSNCode.Clear()
            cmdAdd.Enabled = blnEnabledCommandButton And mblnCanAdd
            cmdFind.Enabled = blnEnabledCommandButton And mblnCanFind
            CmdSave.Enabled = False
            txtBaseAmount.ReadOnly = False
            dgrdDCProductList.DataSource = Nothing

            ' Applied after the rights flags. An approval parameter therefore disables Add even
            ' when the user has the Add right.
            If gblnCN = True Then
                If gblnApprovalForMiscCRNote = True And gblnCNDNRequest = False Then
                    Me.cmdAdd.Enabled = False
                End If
            Else
                If gblnApprovalForMiscDBNote = True And gblnCNDNRequest = False Then
                    Me.cmdAdd.Enabled = False
                End If
            End If
            Me.tbCNDN.SelectedTab = tbDetails
            dgView.DataSource = Nothing
            ' Leaves only the header row in the find grid.
            flxFind.Rows = 1
            ' Each picker gets the login date first and is then unchecked, so it shows that date
            ' while reading as unset.
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = False

            dtpRefDate.Value = gStrLoginDate
            dtpRefDate.Checked = False
            dgrdDCProductList.ReadOnly = False

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Lays out seven find-grid columns, with widths in twips. Columns 1 and 6 have zero width,
    ''' which keeps their values in the grid but hidden. Column 5 gets a different alignment value
    ''' from columns 0 to 4, and column 6 keeps its default.
    ''' </summary>
    Private Sub FlxSettingLoad(ByVal dstOpenCD As DataSet)
        flxFind.Cols = 7
        flxFind.set_ColWidth(0, 250)
        flxFind.set_ColWidth(1, 0)
        flxFind.set_ColWidth(2, 1000)
        flxFind.set_ColWidth(3, 2500)
        flxFind.set_ColWidth(4, 1500)
        flxFind.set_ColWidth(5, 1500)
        flxFind.set_ColWidth(6, 0)

        flxFind.set_ColAlignment(0, 1)
        flxFind.set_ColAlignment(1, 1)
        flxFind.set_ColAlignment(2, 1)
        flxFind.set_ColAlignment(3, 1)
        flxFind.set_ColAlignment(4, 1)
        flxFind.set_ColAlignment(5, 7)
    End Sub
    ''' <summary>
    ''' Bisque marks the required fields: customer name and code, reason, amount and remark.
    ''' </summary>
    Public Sub SetMandatory()
        cmbCustomer.BackColor = Color.Bisque
        CmbCustCode.BackColor = Color.Bisque
        cmbMiscReason.BackColor = Color.Bisque

        txtAmount.BackColor = Color.Bisque
        txtRemark.BackColor = Color.Bisque

        ' Or evaluates both tests. "GS" passes through Contains and "JI" passes through the
        ' equality test.
        If gstrSubTranType.Contains("G") Or gstrSubTranType = "JI" Then
            txtGSTPer.BackColor = Color.Bisque
            txtGSTPer.Enabled = True
        Else
            txtGSTPer.Enabled = False
        End If
    End Sub
#End Region
#Region "FillCombo Methods"
    ''' <summary>
    ''' Loads reasons and accounts, then customers, then checks the ledger setup. A failure in any
    ''' step is wrapped and rethrown to the caller.
    ''' </summary>
    Public Sub FillCombo()
        Try
            FillReasonAndACCCombo()
            FillCustCombo()
            SetInitialSettings()

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Job-work forms get their reasons from the web service; all others use bsCDMiscelleanous. The
    ''' result is expected to hold tables named "ReasonMisc", "Accounts" and "Reason". A missing
    ''' name yields Nothing, and reading its rows then fails into the wrapped exception.
    ''' </summary>
    Public Sub FillReasonAndACCCombo()
        Try
            Dim dstReason As DataSet
            Dim bsCDMisc As New BusServices.bsCDMiscelleanous
            Dim WsCDMisc As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
            dstReason = New DataSet
            If gblnJobWorkInvoice = True Then
                dstReason = WsCDMisc.FillReasonForJobWorkInvoices(gStrLocCode, gStrCompCode, gblnCN, gstrCDReasonType)
            Else
                dstReason = bsCDMisc.FillReasonAndAcc(gStrLocCode, gStrCompCode, gblnCN, gstrCDReasonType)
            End If

            Dim util As New Utilities.Utilities
            Dim strCols() As String
            Dim strACCCols() As String
            If dstReason.Tables.Count > 0 Then
                If dstReason.Tables("ReasonMisc").Rows.Count > 0 Then
                    strCols = New String() {"REASON_NAME", "REASON_ID", "IsSystem", "IsMiscellaneous"}
                    util.Fill_IBISCombo(cmbMiscReason, dstReason.Tables("ReasonMisc"), strCols)
                End If
                If dstReason.Tables("Accounts").Rows.Count > 0 Then
                    strACCCols = New String() {"ACC_ID", "ACC_NAME"}
                    util.Fill_IBISCombo(cmbGlAccount, dstReason.Tables("Accounts"), strACCCols)
                    ' Preselects the account matching the same GL code that SetInitialSettings
                    ' checks.
                    cmbGlAccount.SelectedIndex = cmbGlAccount.FindString("GG00000013")
                End If
                If dstReason.Tables("Reason").Rows.Count > 0 Then

                End If
            Else
                ' Shown only when the dataset has no tables at all. An empty ReasonMisc table
                ' shows no message and simply leaves the reason combo unfilled.
                MsgBox("No Reason Codes available for Credit Notes.", MsgBoxStyle.Information, "Message")
            End If
            dstReason = Nothing
            util = Nothing
            bsCDMisc = Nothing

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches customers with "%" wildcards and fills two combos from the same rows: names in
    ''' service order, and codes sorted by ACC_CODE. The gblnCustomerCitywise parameter is compared
    ''' to "TRUE" after upper-casing, so "true" also selects the city-qualified name column. When no
    ''' rows come back, both combos keep their previous items.
    ''' </summary>
    Public Sub FillCustCombo()
        Try
            Dim dstCust As DataSet
            Dim bsFrc As New BusServices.bsFrcStandAlone
            Dim bsMatch As New BusServices.bsMatching
            Dim bsMiscell As New BusServices.bsMiscelleanous
            dstCust = New DataSet
            Dim util As New Utilities.Utilities
            Dim strCusdType As String
            Dim strCustCols() As String
            Dim ConCustCols() As String
            If gstrCDReasonType = "C000001" Or gstrCDReasonType = "D000001" Then
                strCusdType = "D"
            Else
                strCusdType = "D"
            End If
            dstCust = bsMatch.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", strCusdType, "%")
            If dstCust.Tables(0).Rows.Count > 0 Then
                If UCase(bsMiscell.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then
                    strCustCols = New String() {"ACC_NAME_CITY", "ACC_CODE", "acc_id", "TAX_BASE"}
                    ConCustCols = New String() {"ACC_CODE", "ACC_NAME_CITY", "acc_id"}
                Else
                    strCustCols = New String() {"ACC_NAME", "ACC_CODE", "acc_id", "TAX_BASE"}
                    ConCustCols = New String() {"ACC_CODE", "ACC_NAME", "acc_id"}
                End If
                util.Fill_IBISCombo(cmbCustomer, dstCust, strCustCols)
                ' ToTable copies the rows in the view's sort order. The code combo is therefore
                ' sorted while the name combo keeps the original order.
                dstCust.Tables(0).DefaultView.Sort = "ACC_CODE"
                util.Fill_IBISCombo(CmbCustCode, dstCust.Tables(0).DefaultView.ToTable(), ConCustCols)
            End If
            util = Nothing
            dstCust = Nothing
            bsFrc = Nothing


        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Verifies that GG00000013 is configured at the login location. On failure it shows a message
    ''' and returns without setting the add flag; no exception is raised.
    ''' </summary>
    Public Sub SetInitialSettings()
        Try
            Dim bsCDMisc As New BusServices.bsCDMiscelleanous

            If bsCDMisc.CheckGL("GG00000013", gStrLocCode) = False Then
                MsgBox("Customer Ledger posting codes are not configured for Miscellaneous.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            mblnAddFlag = True

            bsCDMisc = Nothing


        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Delete clears both the typed text and the selection, leaving no customer chosen.
    ''' </summary>
    Private Sub cmbCustomer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCustomer.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbCustomer.Text = ""
            cmbCustomer.SelectedIndex = -1
        End If
    End Sub
    Private Sub cmbCustomer_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectionChangeCommitted

    End Sub
    ''' <summary>
    ''' Returns the invoice data for one customer id, scoped by the login location, LOB, company and
    ''' year. Errors are rethrown with the form type and failing method name.
    ''' </summary>
    Public Function GetInvoiceDst(ByVal strCustId As String) As DataSet
        Try
            Dim bsMiscel As New BusServices.bsCDMiscelleanous
            GetInvoiceDst = bsMiscel.OpenData(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, strCustId)
            bsMiscel = Nothing
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

End Class

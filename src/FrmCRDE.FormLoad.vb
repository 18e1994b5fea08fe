Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports BusServices.WsLoginData
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    Private Sub FrmCRDE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on close whatever the form's state and hands the form to EnableMenus.
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmCRDE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objbsMisc As BusServices.bsMiscelleanous
        Dim objbsMiscPrinting As BusServices.bsMiscelleanous
        Dim strParaPath As String
        Try
            objbsMisc = New BusServices.bsMiscelleanous
            objbsMiscPrinting = New BusServices.bsMiscelleanous
            strParaPath = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Rights are loaded before SetRights runs, because SetRights only ever turns the add
            ' and save flags off and never back on.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' A flag is True only when its text is TRUE in any case, so a missing one gives False and
            ' the rest of the setup still runs: rights, grid, combos and the field reset.
            gblnSchemeDiscCustomerwise = UCase(objbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSchemeDiscCustomerwise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrIntDBNTOnChqDt = objbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIntDBNTOnChqDt", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            gstrPrintingCompCode = objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strParaPath, "")
            gstrPriceDiff = objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPriceDiff", strParaPath, "")
            gstrSchemeCNForInvoice = objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSchemeCNForInvoice", strParaPath, "")
            gstrPTDVisible = UCase(objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPTDVisible", strParaPath, "")) = "TRUE"

            gblnIsRefNoMandatoryForSPPriceandPDCN = UCase(objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsRefNoMandatoryForSPPriceandPDCN", strParaPath, "")) = "TRUE"
            gblnDebitNoteInterestOnReceiptAmt = UCase(objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDebitNoteInterestOnReceiptAmt", strParaPath, "")) = "TRUE"
            GSTforDebitNoteInterest = objbsMiscPrinting.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "GSTforDeBitNoteInterest", strParaPath, "")
            ' Val reads the leading number of the parameter text, so a missing parameter gives 0 and
            ' "18.5" gives 18.5, which Convert.ToInt32 rounds to 18. A value that is not a whole
            ' number no longer stops the rest of the setup.
            dblGSTper = Convert.ToInt32(Val(GSTforDebitNoteInterest))
            ' Order matters here. SetRights must finish before setFormControls and the cancel
            ' handler, because they enable cmdAdd from mblnCanAdd. SetFlxGrid must shape the grid
            ' before anything fills it.
            Call SetRights()
            Call SetFlxGrid()
            Call SetMandatory()
            ' Only these two codes set the view and tax buttons here; every other reason type
            ' keeps the designer's initial state.
            If gstrCDReasonType = "C000002" Then
                cmdTaxDetails.Enabled = False
                cmdView.Enabled = True
            ElseIf gstrCDReasonType = "C000004" Then
                cmdTaxDetails.Enabled = True
                cmdView.Enabled = False
            End If
            Call FillCombo()
            Call setFormControls()
            Call FillDoctors()
            ' Calls the cancel handler directly with Load's own sender and arguments.
            Call CmdCancel_Click(sender, e)
            If gblnIsRefNoMandatoryForSPPriceandPDCN = True Then
                ' The reference-number combo is only ever shown here; nothing in this class hides
                ' it again, so otherwise its designer visibility stands.
                cmbRefNo.Visible = True
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
        End Try

        ' Runs after the Try block even when setup failed, so the cursor is always restored.
        Cursor = Cursors.Default
    End Sub
    Private Sub SetRights()
        Dim objTrnDB As System.Data.DataSet
        Dim objMatrix As WsLoginData
        Try
            objTrnDB = New System.Data.DataSet
            objMatrix = New WsLoginData

            ' Approval reasons come back as a DataSet whose "Approval" table is filtered below. If
            ' that table is missing, the lookup yields Nothing, and the resulting exception lands
            ' in this method's catch.
            objTrnDB = objMatrix.GetApprovalReasons(gStrCompCode, gStrLOBCode, gStrLocCode)
            ' Every block below follows the same pattern. It filters the Approval view to one
            ' document type and subtype, and if the current reason type matches that subtype and
            ' at least one row survives, it blocks add and save. For example, gstrCDReasonType =
            ' "D000002" with one row DOC_TYPE='D', DOC_SUB_TYPE='D000002' gives a count of 1, so
            ' mblnCanAdd and mblnCanSave become False. C000004 and any code not listed are never
            ' blocked here.
            If gblnCNDNRequest = False And objTrnDB.Tables("Approval").Rows.Count > 0 Then
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000001'"
                If gstrCDReasonType = "C000001" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False

                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000002'"
                If gstrCDReasonType = "C000002" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000003'"
                If gstrCDReasonType = "C000003" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000005'"
                If gstrCDReasonType = "C000005" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000017'"
                If gstrCDReasonType = "C000017" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D'"
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000001'"
                If gstrCDReasonType = "D000001" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000002'"
                If gstrCDReasonType = "D000002" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000003'"
                If gstrCDReasonType = "D000003" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
                objTrnDB.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000004'"
                If gstrCDReasonType = "D000004" And objTrnDB.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
            End If
        Catch ex As Exception

            ' Unlike the helpers below, which rethrow, this method reports errors itself, both in
            ' the information box and in a critical message box, and then lets Load continue.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Sub ClearForm() 'clear screen and make form ready for new Entry
        ' Always True, so button enablement here depends only on the rights flags.
        Dim blnCanAdd As Boolean = True

        Try
            ' Each picker is reset to the login date and unchecked. The from/to search pickers
            ' dtpFrmdate and dtpToDate get only the date and keep their checked state.
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = False
            dtpRefDate.Value = gStrLoginDate
            dtpRefDate.Checked = False
            dtpRgadate.Value = gStrLoginDate
            dtpRgadate.Checked = False
            dtpFromDate.Value = gStrLoginDate
            dtpFromDate.Checked = False
            dtpRgaRefDate.Value = gStrLoginDate
            dtpRgaRefDate.Checked = False
            dtpFrmdate.Value = gStrLoginDate
            dtpToDate.Value = gStrLoginDate

            txtDocNo.Clear()
            ' No note is open now: the DOS print has none (txtDocNo.Tag) until one is found or saved.
            txtDocNo.Tag = Nothing
            txtRefNo.Clear()
            txtAmount.Clear()
            txtRemark.Clear()
            txtRgaRefNo.Clear()
            ' Setting SelectedIndex to -1 clears the selection, and clearing Text also removes
            ' anything typed into the editable part.
            cmbCustomer.SelectedIndex = -1
            cmbCustomer.Text = ""
            cmbRga.SelectedIndex = -1
            cmbRga.Text = ""
            cmbRga.Enabled = True
            cmbInvoice.SelectedIndex = -1
            cmbInvoice.Text = ""
            CmbDoctors.SelectedIndex = -1
            CmbDoctors.Text = ""
            ' Shrinking the grid to one row drops every data row below the header; growing it back
            ' to 2 leaves one empty row for the next entry.
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2
            flxFind.Rows = 1
            dgView.DataSource = Nothing
            tbCNDN.SelectedTab = tbDetails
            txtInformation.Clear()
            ' For C000004, add and save stay off whatever the rights are, and only find follows
            ' mblnCanFind. Save is disabled after every clear in both branches.
            If gstrCDReasonType = "C000004" Then   ''Remove Add button in case of Pur Dbnt Disc (Amount after dispatch)
                cmdAdd.Enabled = False
                CmdSave.Enabled = False
                cmdFind.Enabled = blnCanAdd And mblnCanFind
            Else
                cmdAdd.Enabled = blnCanAdd And mblnCanAdd
                cmdFind.Enabled = blnCanAdd And mblnCanFind
                CmdSave.Enabled = False
            End If
            lblInvocie.ForeColor = Color.Black
            ' Both buttons are disabled on every clear, overriding whatever Load set for C000002
            ' and C000004.
            cmdView.Enabled = False
            cmdTaxDetails.Enabled = False
            txtAllocatedQty.Text = ""
            txtSpPrice.Text = ""
            txtNewPTD.Text = ""
            txtAllocatedQty.Visible = False
            txtSpPrice.Visible = False
            txtNewPTD.Visible = False
            mblnAddFlag = False
            cmbDiscReason.Text = ""
            cmbDiscReason.SelectedIndex = -1
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Sub setFormControls() 'Do formatting on form load to make screen ready
        Dim blnCanDelete As Boolean = True
        Try
            ' Tooltips are attached for every reason type except C000004, which uses a different
            ' layout.
            If gstrCDReasonType <> "C000004" Then
                tpCnDn.SetToolTip(txtAmount, "New Price(Rs)/Tax(%)")
                tpCnDn.SetToolTip(cmbRga, "Product")
                tpCnDn.SetToolTip(dtpRgaRefDate, "To Date")

            End If

            ' Each case sets add from the rights (blnCanDelete is always True), keeps save off,
            ' and picks captions. All except C000004 also call ControlSize to rearrange the
            ' header. Codes with no case here, such as C000001 or D000001, keep the designer
            ' layout.
            Select Case gstrCDReasonType
                Case "C000002"
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    cmdView.Text = "View Details"
                    lblAmount.Text = "Revised Price :"

                Case "C000017" ' buy back scheme
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    cmdView.Text = "View Details"
                    lblAmount.Text = "Revised Price :"
                    ' The buy-back scheme has no amount entry, so the caption set just above is
                    ' never visible.
                    lblAmount.Visible = False
                    txtAmount.Visible = False

                Case "C000003", "D000003"
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    lblAmount.Text = "Min Sales Tax :"
                    cmdView.Text = "View Details"
                Case "C000004"
                    ' Add stays off for C000004 regardless of rights, matching ClearForm, and the
                    ' invoice and from-date inputs are hidden.
                    cmdAdd.Enabled = False
                    CmdSave.Enabled = False
                    dtpFromDate.Visible = False
                    cmbInvoice.Visible = False
                    lblInvocie.Visible = False
                Case "C000005"
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    lblAmount.Text = "Discount(%):"
                    cmdView.Text = "View Details"
                Case "D000002"
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    lblAmount.Text = "Revised Price :"
                    cmdView.Text = "View Details"
                Case "D000004"
                    cmdAdd.Enabled = blnCanDelete And mblnCanAdd
                    CmdSave.Enabled = False
                    ControlSize()
                    cmdView.Text = "View Details"
                    tpCnDn.SetToolTip(dtpRgadate, "To Date")

                    ' ControlSize has already moved dtpFromDate into cmbRga's slot and
                    ' dtpRgaRefDate into dtpRgadate's, so the tab order is rebuilt to run through
                    ' from date, to date and then the view button.
                    Me.dtpFromDate.TabIndex = 7
                    Me.cmbRga.TabIndex = 0
                    Me.dtpRgadate.TabIndex = 8
                    Me.dtpRgaRefDate.TabIndex = 0
                    Me.cmdView.TabIndex = 9

                    ' Hidden only after ControlSize has used txtAmount's position to place
                    ' cmdView.
                    txtAmount.Visible = False
                    lblAmount.Visible = False

            End Select
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Sub ControlSize() 'Resize some controls when we change validate function 
        Try
            ' There are two layouts. Every reason type except D000004 widens the product combo and
            ' moves the from-date picker into the reference-number slot. D000004 instead replaces
            ' the product combo with the date range and gives the header's freed height to the
            ' grid.
            If gstrCDReasonType <> "D000004" Then
                ' The product combo spans the customer name and code combos plus a 5-pixel gap.
                ' For example, widths 200 and 80 give 285.
                cmbRga.Width = cmbCustomer.Width + cmbCustCode.Width + 5
                dtpRgadate.Visible = False
                lblS.Visible = False
                dtpFromDate.Size = txtRgaRefNo.Size
                dtpFromDate.Location = txtRgaRefNo.Location
                txtRgaRefNo.Visible = False
                lblComman.Text = "From Date/ToDate :"
                lblProduct.Text = "Product Code/Name :"
            Else
                lblComman.Location = lblProduct.Location
                dtpFromDate.Location = cmbRga.Location
                cmbRga.Visible = False
                dtpFromDate.Size = cmbRga.Size
                dtpRgaRefDate.Location = dtpRgadate.Location
                dtpRgaRefDate.Size = dtpRgadate.Size
                txtRgaRefNo.Visible = False
                lblSDate.Visible = False
                ' The amount label and box move up onto the product row, taking the columns used
                ' by the invoice label and combo.
                lblAmount.Location = New Point(lblInvocie.Location.X, lblProduct.Location.Y)
                txtAmount.Location = New Point(cmbInvoice.Location.X, lblProduct.Location.Y)
                cmdView.Location = New Point(txtAmount.Location.X + txtAmount.Size.Width + 10, txtAmount.Location.Y)
                ' The header shrinks by one button height, and the grid panel grows and moves up
                ' by the same amount, so its bottom edge stays put. For example, with cmdView 23
                ' high, a header of 150 becomes 127, and a panel at Y 160 with height 300 becomes
                ' Y 137 with height 323, still ending at 460. Each call applies the shift again,
                ' so a second call would shrink the header further.
                gbHeader.Size = New Size(gbHeader.Size.Width, gbHeader.Size.Height - cmdView.Size.Height)
                pGrid.Size = New Size(pGrid.Size.Width, pGrid.Size.Height + cmdView.Size.Height)
                pGrid.Location = New Point(pGrid.Location.X, pGrid.Location.Y - cmdView.Size.Height)
                ' The grid grows with its panel so the extra height shows rows instead of empty
                ' panel.
                flxCNDN.Size = New Size(flxCNDN.Size.Width, flxCNDN.Size.Height + cmdView.Size.Height)
                lblComman.Text = "From Date/ToDate :"

            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Sub FillCombo() 'Fill combo box on form load(Pur ret,Scheme.Customer,Product,Approvl,Remark)

        Dim strAcccode() As String
        Dim strProd() As String
        Dim dsTrading As System.Data.DataSet = New System.Data.DataSet
        Dim dscust As DataSet = New DataSet
        Dim objbsStockAdjustment As New BusServices.bsStockAdjustment
        Dim objWsApprParam As BusServices.WsApprovalMatrix.WsApprovalMatrix = New BusServices.WsApprovalMatrix.WsApprovalMatrix
        Dim objbsMisc As BusServices.bsMiscelleanous = New BusServices.bsMiscelleanous
        Dim objUtilities As Utilities.Utilities = New Utilities.Utilities
        Dim strUnRegAcc As String
        Dim objbsFrcStandAlone As New BusServices.bsFrcStandAlone
        Dim dsApprovalReason As New DataSet
        Try
            ' Customers are loaded only when the product query returns rows. With no products,
            ' both customer combos stay empty and only the message is shown, but discount reasons
            ' are still filled below.
            dsTrading = objbsStockAdjustment.Open_Data("%", gStrLocCode, "F", "Y", "Y", gStrLOBCode, gStrCompCode, "")
            If dsTrading.Tables(0).Rows.Count > 0 Then
                strProd = New String() {"PROD_Name", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}
                objUtilities.Fill_IBISCombo(cmbRga, dsTrading, strProd)
                ' Only C000001 and D000001 pass the "%" wildcard as the account filter; every
                ' other reason type passes "D".
                If gstrCDReasonType = "C000001" Or gstrCDReasonType = "D000001" Then
                    strUnRegAcc = "%"
                Else
                    strUnRegAcc = "D"
                End If
                If gblnCN = True Then
                    dscust = objbsFrcStandAlone.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", strUnRegAcc, "%", False)
                Else
                    dscust = objbsFrcStandAlone.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", strUnRegAcc, "%", False)
                End If
                If dscust.Tables("SND_CUSTOMER").Rows.Count > 0 Then
                    ' The parameter is compared case-insensitively against "TRUE", unlike the
                    ' CBool conversions in Load. When it matches, names with city replace plain
                    ' account names in both combos.
                    If UCase(objbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then
                        ' Two column orders over the same rows: the name combo leads with the
                        ' name, and the code combo leads with ACC_CODE.
                        strProd = New String() {"ACC_NAME_CITY", "ACC_CODE", "acc_id", "CUST_TYPE_ID"}
                        strAcccode = New String() {"ACC_CODE", "ACC_NAME_CITY", "acc_id", "CUST_TYPE_ID"}
                    Else
                        strProd = New String() {"ACC_NAME", "ACC_CODE", "acc_id", "CUST_TYPE_ID"}
                        strAcccode = New String() {"ACC_CODE", "ACC_NAME", "acc_id", "CUST_TYPE_ID"}
                    End If

                    ' The name combo is filled before the sort is applied, so it keeps the order
                    ' the query returned.
                    objUtilities.Fill_IBISCombo(cmbCustomer, dscust, strProd)
                    dscust.Tables(0).DefaultView.Sort = "ACC_CODE"
                    ' ToTable copies the view in its sorted order, so the code combo lists
                    ' accounts by ACC_CODE.
                    objUtilities.Fill_IBISCombo(cmbCustCode, dscust.Tables(0).DefaultView.ToTable(), strAcccode)
                End If
            Else
                txtInformation.Text = "Product Not present"
            End If

            dsApprovalReason = objWsApprParam.GetDocSubType("W")
            If dsApprovalReason.Tables("DocSubType").Rows.Count > 0 Then
                cmbDiscReason.DataSource = dsApprovalReason.Tables("DocSubType")
                cmbDiscReason.ValueMember = "Reason_id"
                cmbDiscReason.DisplayMember = "Reason_Name"
                ' Binding a data source selects the first row, so the index is reset to leave no
                ' reason preselected.
                cmbDiscReason.SelectedIndex = -1
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Sub SetFlxGrid() ' inIt Grid and fix its look 
        Try
            With flxCNDN
                ' The column count is set first so the alignment, header and width helpers can
                ' address all 60 columns.
                .Cols = 60
                .MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeRestrictColumns
            End With
            Call SetFlxGrdColAlignment()
            Call SetFlxGrdColHeader()
            Call SetFlxGrdColWidth()

            ' Under the restricted merge setting, only columns flagged through MergeCol merge
            ' adjacent equal cells; column 6 is the one flagged here.
            flxCNDN.set_MergeCol(6, True)

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class

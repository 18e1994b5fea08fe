Imports BusServices.WsRGA
Imports BusServices
Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads each location setting into its global in turn, keyed by gStrCompCode, gStrLOBCode and
    ''' gStrLocCode, from IbisParameters.xml under gstrFilePath_IbisParameter. Load calls it after
    ''' the web service call and before any visibility check, because those checks read the globals
    ''' it sets.
    ''' </summary>
    Private Sub SetParameters()
        ' Holds a caught error so it can be rethrown after the Try block with more context. It
        ' stays Nothing when every read succeeds.
        Dim objException As Exception
        Dim objMisc As New bsMiscelleanous
        Try
            ' Reads run in this order and stop at the first one that throws, so the settings after
            ' a failing one keep whatever value they held before.
            gstrPacklistAcrossLOB = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPacklistAcrossLOB", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnIsRGAOnMRP = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsRGAOnMRP", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' The setting name read here differs from the global it fills.
            ' gintRGAExpDateDifference goes into gintRGAExpDateDiff, and two lines below
            ' gintInTransitLRRGAValidation goes into gintInTransitRGALRDateDiff.
            gintRGAExpDateDiff = Val(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintRGAExpDateDifference", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
            gintRGAInvoiceDateDifference = Val(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintRGAInvoiceDateDifference", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
            gintInTransitRGALRDateDiff = Val(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintInTransitLRRGAValidation", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
            gstrRGAMultipleDamage = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRGAMultipleDamage", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrCartonDetailsinRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCartonDetailsinRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrCartonDetailsMandatory = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCartonDetailsMandatory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrTaxForAllRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrTaxForAllRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnLocationWisePricing = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnLocationWisePricing", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnCustomerCitywise = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnIsMultiReasonRGA = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsMultiReasonRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            ' Load later compares this with the string TRUE, exactly as written, to choose between
            ' the batch combo and the batch text box.
            gblnIsBatchComboVisible = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsBatchComboVisible", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrInstitutionRGAAcrossLOB = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInstitutionRGAAcrossLOB", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrInstitutionLobs = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInstitutionLobs", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrActiveProductsinRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrActiveProductsinRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrSpCashDiscountInRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSpCashDiscountInRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowLegacySaleableReturn = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowLegacySaleableReturn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowDecimalInQty = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrFreeQtyLowRound = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyLowRound", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrBatchSelection = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBatchSelection", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gintRGALRDateDifference = Val(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintRGALRDateDifference", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
            gstrFreeQtyForExpiredDamageReturn = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeQtyForExpiredDamageReturn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            AttachScanDocForRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "AttachScanDocForRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrAllowLegacyReturn = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowLegacyReturn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gblnSingleRGARequest = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSingleRGARequest", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrInactiveCustomersInRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInactiveCustomersInRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrCSTReimbursementInRGA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCSTReimbursementInRGA", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrMultipleRGARequests = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMultipleRGARequests", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' This is the last read, so when it succeeds every setting above has been refreshed
            ' from the file.
            gdblMonthExpiry = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gdblMonthExpiry", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        Catch ex As Exception
            objException = ex
        End Try
        ' A stored error is rethrown as an ApplicationException whose text ends with the form's
        ' type name, a colon and the name of the method where the error was thrown. Load's catch
        ' then shows that text in a message box.
        If Not objException Is Nothing Then
            Throw New ApplicationException(objException.Message & vbCrLf & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        objException = Nothing
    End Sub

    ''' <summary>
    ''' Runs on every close, however the form was closed, so the menus come back even after a load
    ''' error.
    ''' </summary>
    Private Sub frmRgaNew_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Enable Menu
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order: rights and labels, a location request to the web service,
    ''' the settings, list binding, field visibility, grid setup and finally a cancel click. Any
    ''' exception along the way is shown in a message box and skips the remaining steps, which
    ''' leaves the form open and only partly set up.
    ''' </summary>
    Private Sub frmRgaNew_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim objDR As DataRow
        Dim dsLoad As New DataSet
        Dim dsRecAdd As New DataSet
        Dim dtAddLoc As DataTable
        ' Web service proxy used only for the single load call below.
        Dim ws As New BusServices.WsRGA.WsRGA

        dtAddLoc = New DataTable

        Try

            ' Applies the rights for mstrMnuItem to this form through the mblnCan flags before any
            ' data is fetched.
            Call Main.SetRightsAndlabels1(mstrMnuItem, Me, _
               mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' These columns get no data type, so they hold strings. The service receives the three
            ' codes as one row.
            dtAddLoc.Columns.Add("LOB_ID")
            dtAddLoc.Columns.Add("COM_ID")
            dtAddLoc.Columns.Add("LOC_ID")

            objDR = dtAddLoc.NewRow
            objDR("LOB_ID") = gStrLOBCode
            objDR("COM_ID") = gStrCompCode
            objDR("LOC_ID") = gStrLocCode
            dtAddLoc.Rows.Add(objDR)
            ' The location row travels inside a DataSet, the shape the service call takes.
            dsRecAdd.Tables.Add(dtAddLoc)

            ' mblnRgaRequest goes along with the location row. The reply must hold ACCOUNT,
            ' PRODUCT and REASON tables, because a missing one makes the Rows access below throw
            ' and jumps to the catch.
            dsLoad = ws.frmRgaNew_Load(dsRecAdd, mblnRgaRequest)
            ' Settings are read only after the service call returns, so a service failure leaves
            ' them unread. The visibility checks below depend on them.
            Call SetParameters()

            With dsLoad
                ' An empty ACCOUNT table leaves both customer combos unbound and dtCustomer
                ' holding its earlier value.
                If .Tables("ACCOUNT").Rows.Count > 0 Then
                    dtCustomer = .Tables("ACCOUNT")
                    ' ToTable copies the rows in the current sort order into a new table, so
                    ' re-sorting by ACC_NAME afterwards leaves the code combo ordered by code.
                    ' Both combos carry ACC_ID as their value, so one customer has the same value
                    ' in either list.
                    .Tables("ACCOUNT").DefaultView.Sort = "ACC_CODE"
                    CmbCustCode.DataSource = .Tables("ACCOUNT").DefaultView.ToTable
                    CmbCustCode.DisplayMember = "ACC_CODE"
                    CmbCustCode.ValueMember = "ACC_ID"
                    .Tables("ACCOUNT").DefaultView.Sort = "ACC_NAME"
                    cmbCustName.DataSource = .Tables("ACCOUNT").DefaultView.ToTable
                    cmbCustName.DisplayMember = "ACC_NAME"
                    cmbCustName.ValueMember = "ACC_ID"
                End If
                ' Follows the same pattern as customers: one copy sorted by PROD_CODE and one by
                ' PROD_NAME, both valued by PROD_ID, while dtProduct keeps the service's own
                ' table.
                If .Tables("PRODUCT").Rows.Count > 0 Then
                    dtProduct = .Tables("PRODUCT")
                    .Tables("PRODUCT").DefaultView.Sort = "PROD_CODE"
                    CmbProdCode.DataSource = .Tables("PRODUCT").DefaultView.ToTable
                    CmbProdCode.DisplayMember = "PROD_CODE"
                    CmbProdCode.ValueMember = "PROD_ID"
                    .Tables("PRODUCT").DefaultView.Sort = "PROD_NAME"
                    cmbProdName.DataSource = .Tables("PRODUCT").DefaultView.ToTable
                    cmbProdName.DisplayMember = "PROD_NAME"
                    cmbProdName.ValueMember = "PROD_ID"
                End If
                If .Tables("REASON").Rows.Count > 0 Then
                    dtReason = .Tables("REASON")
                    .Tables("REASON").DefaultView.Sort = "REASON_NAME"
                    cmbReason.DataSource = .Tables("REASON").DefaultView.ToTable
                    cmbReason.DisplayMember = "REASON_NAME"
                    cmbReason.ValueMember = "REASON_ID"
                End If
            End With
            ' This is an exact, case-sensitive comparison, so only TRUE in upper case shows the
            ' carton number and reference fields.
            If gstrCartonDetailsinRGA = "TRUE" Then
                lblCartonNo.Visible = True
                lblCartonRefNo.Visible = True
                txtCartonNo.Visible = True
                txtCartonRefNo.Visible = True
            Else
                lblCartonNo.Visible = False
                lblCartonRefNo.Visible = False
                txtCartonNo.Visible = False
                txtCartonRefNo.Visible = False
            End If

            ' This check is also exact: any value other than TRUE hides the batch combo and its
            ' button and shows the plain batch text box.
            If gblnIsBatchComboVisible = "TRUE" Then
                cmbBatch.Visible = True
                txtBatch.Visible = False
                cmdGetBatch.Visible = True
            Else
                cmbBatch.Visible = False
                txtBatch.Visible = True
                cmdGetBatch.Visible = False
            End If

            ' For a request, the title changes and the credit note button is hidden. Otherwise the
            ' title and button keep the state they already had.
            If mblnRgaRequest = True Then
                Me.Text = "Return Goods Advice Request"
                cmdCreditNote.Visible = False
            End If

            ' Unlike the carton check, UCase makes this one accept true in any letter case.
            If UCase(gstrCSTReimbursementInRGA) = "TRUE" Then
                chkCST.Visible = True
            Else
                chkCST.Visible = False
            End If

            ' Grid setup runs after the settings, lists and visibility are in place.
            Call SetdgrdDetails()
            ' Mono binds a grid again when its window is made, dropping the columns the code renamed: make the hidden grids' windows now.
            Dim hGrid As IntPtr = dgrdInvDetails.Handle : hGrid = dgrdList.Handle

            ' Runs the cancel button's Click handler as the last step, after the lists, visibility
            ' and grid are ready.
            Call CmdCancel.PerformClick()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Reached whether or not the Try failed. Only local references are dropped, so the tables
        ' bound to the combos stay referenced by them and by dtCustomer, dtProduct and dtReason.
        dsRecAdd = Nothing
        dsLoad = Nothing
        ws = Nothing
    End Sub
End Class

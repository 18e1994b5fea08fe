Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Imaging

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Answering Yes reaches End, which halts the process at once without raising this form's
        ' Closing or Closed events.
        If MsgBox("Exit ?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            End
        End If
    End Sub
    ''' <summary>
    ''' The order of steps matters: status bar, parameter lookups, location and user menus, logo,
    ''' approval menus, and finally the dashboard, whose exceptions FillDetails catches itself.
    ''' </summary>
    Private Sub FrmMDI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting
        ' Application.ProductVersion comes from the assembly's version attributes, so the title
        ' changes with each build version.
        Me.Text = "SALES AND DISTRIBUTION ( VERSION " & Application.ProductVersion.ToString() & " )"
        Dim objbsLogin As New BusServices.bsLoginData
        Dim htwriteres As System.Collections.Hashtable
        Dim strlogindata As String = ""
        ' The Login.xml path and strlogindata go to ReadLoginXMLFile; the panels are filled only
        ' when strlogindata is still empty after the call.
        htwriteres = objbsLogin.ReadLoginXMLFile(gstrFilePath_IbisParameter & "Login.xml", strlogindata)
        If strlogindata = "" Then
            ssbar.Panels(0).Text = htwriteres("COM")
            ssbar.Panels(2).Text = htwriteres("LOC")
            ssbar.Panels(1).Text = htwriteres("LOB")
            ssbar.Panels(5).Text = htwriteres("USER")
            ssbar.Panels(3).Text = htwriteres("FM")
            ' CDate turns the DATE entry into a Date, and assigning it to Text converts it back to
            ' a string in the current culture's format; a value that cannot be read as a date
            ' raises InvalidCastException, which Load does not catch.
            ssbar.Panels(4).Text = CDate(htwriteres("DATE"))
            ssbar.Panels(6).Text = htwriteres("SERVER")
            ssbar.Panels(7).Text = htwriteres("DATABASE")
        End If
        ' Dropping both references frees the reader and the hashtable for collection, since
        ' nothing below uses them.
        objbsLogin = Nothing : htwriteres = Nothing
        Dim objbsmisc As New BusServices.bsMiscelleanous
        ' All four lookups use the same company, line of business and location triple and the same
        ' file, which FrmMDI_Closed deletes when this window closes.
        mstrQueryBuilderExePath = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrQueryBuilderExePath", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        mstrReportExePath = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportPath", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gblnApprovalForMiscCRNote = UCase(objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscCRNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
        gblnApprovalForMiscDBNote = UCase(objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscDBNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
        objbsmisc = Nothing
        ' The cursor is reset here, before menus and the dashboard; FillDetails sets and resets it
        ' again on its own.
        Me.Cursor = Cursors.Default

        ' This is a case-sensitive comparison with no Option Compare Text, so a location code of
        ' hdof counts as a non-HDOF location.
        If Not gStrLocCode = "HDOF" Then
            mnuGroupRights.Visible = False
            mnuUserRights.Visible = False
            mnuOpenNClose.Visible = False
            mnuBatchImport.Visible = False
            mnuIntransitImport.Visible = False
        Else
            mnuGroupRights.Visible = True
            mnuUserRights.Visible = True
            mnuOpenNClose.Visible = True
            mnuBatchImport.Visible = True
            mnuIntransitImport.Visible = True
        End If
        ' Set after the location branch, so it stays hidden at every location.
        mnuIbis.Visible = False

        ' Both sides of And are always evaluated; the items appear only for user ADM at location
        ' HDOF.
        If gStrLocCode = "HDOF" And gstrUserId = "ADM" Then
            mnuAdministrator.Visible = True
            mnuLRUpdate.Visible = True
        Else
            mnuAdministrator.Visible = False
            mnuLRUpdate.Visible = False
        End If
        Dim gstrstartuplogo As String
        Dim gstrstartuplogoback As String
        Dim appPath As String
        ' The folder is cut at the first "bin" folder in the executable path: for C:\App\bin\Debug\x.exe,
        ' InStr gives 7 and Mid keeps 10 characters, C:\App\bin.
        appPath = Application.ExecutablePath
        gstrstartuplogo = "MainCompanyLogo.bmp"
        gstrstartuplogoback = "Resources\companylogo.jpg"
        Dim n As Integer
        Dim bitmap1 As Bitmap
        ' InStr is 1-based, ignores case under vbTextCompare and returns 0 when "bin" is absent,
        ' in which case Mid keeps only the first three characters, such as C:\.
        n = InStr(appPath, IO.Path.DirectorySeparatorChar & "bin" & IO.Path.DirectorySeparatorChar, vbTextCompare)
        appPath = Mid(appPath, 1, n + 3)
        If System.IO.File.Exists(appPath & "\" & gstrstartuplogoback) = True Then bitmap1 = New Bitmap(appPath & "\" & gstrstartuplogoback)
        lblUserName.Text = "Welcome  " & gstrUserName
        ' The window background is replaced only when MainCompanyLogo.bmp exists in that folder;
        ' otherwise the designer's background stays.
        If IO.File.Exists(appPath & "\" & gstrstartuplogo) = True Then
            bitmap1 = New Bitmap(appPath & "\" & gstrstartuplogo)
            Me.BackgroundImage = bitmap1
        End If
        ' Runs after the location and user checks so that the approval flags and CheckMenuVisible
        ' have the final say over the SAM and FRC items.
        EnableDisableMenus()
        ' Runs last, so a slow or failing dashboard fetch happens only after every menu has been
        ' set.
        FillDetails()
    End Sub
    ''' <summary>
    ''' Reads one approval flag per adjustment type and maps each flag to the visibility of its
    ''' entry menu item.
    ''' </summary>
    Private Sub EnableDisableMenus()
        ' VB's Or does not short-circuit, so all six lookups run here and six more on the lines
        ' below, each building a new bsMiscelleanous; if only Excess is True, the parent and
        ' mnuSamEntryExcess show and the rest hide.
        mnuSamEntry.Visible = CheckApprovalRequiredForSam("Shortage") Or CheckApprovalRequiredForSam("Excess") Or CheckApprovalRequiredForSam("Breakage") Or CheckApprovalRequiredForSam("Sample") Or CheckApprovalRequiredForSam("Expiry") Or CheckApprovalRequiredForSam("BatchTransfer")
        mnuSamEntryShortage.Visible = CheckApprovalRequiredForSam("Shortage")
        mnuSamEntryExcess.Visible = CheckApprovalRequiredForSam("Excess")
        mnuSamEntryBreakage.Visible = CheckApprovalRequiredForSam("Breakage")
        mnuSamEntrySample.Visible = CheckApprovalRequiredForSam("Sample")
        mnuSamEntryExpiry.Visible = CheckApprovalRequiredForSam("Expiry")
        mnuSamEntryBatchTransfer.Visible = CheckApprovalRequiredForSam("BatchTransfer")
        mnuFrcEntry.Visible = CheckApprovalRequiredForSam("StandAloneFRC")
        ' Runs last in this method, so any Visible value it assigns to these same items replaces
        ' the approval-based value set above.
        Call CheckMenuVisible()
    End Sub
    ''' <summary>
    ''' Fetches a dataset for the login date, binds each DashBoardN table to its grid, captions it
    ''' from the first table, and hides the whole panel when no dashboard tables come back.
    ''' </summary>
    Private Sub FillDetails()
        Try
            Me.Cursor = Cursors.AppStarting
            Dim objWsLogin As New BusServices.WsLoginData.WsLoginData
            Dim dsDashBoard As New DataSet
            ' Note the argument order company, location, line of business here, unlike the
            ' company, line of business, location order passed to returnParamValue.
            dsDashBoard = objWsLogin.GetDashBoardData(gStrCompCode, gStrLocCode, gStrLOBCode, gStrLoginDate)
            Dim intColIndex As Integer
            Dim intBaseColIndex As Integer
            Dim intStkOrderColIndex As Integer
            Dim intPurOrderColIndex As Integer
            Dim intExpandedStockColIndex As Integer
            Dim intTransferOrderColIndex As Integer
            Dim intInvOutstandingColIndex As Integer
            ' More than one table means at least one dashboard table beyond the caption table at
            ' index 0; with zero or one table the whole layout panel is hidden.
            If dsDashBoard.Tables.Count > 1 Then

                ' Tables(name) gives Nothing when that table is absent, so each block stands
                ' alone: a missing DashBoard3 leaves grid 3 and label 3 as designed while the
                ' others fill.
                If Not dsDashBoard.Tables("DashBoard1") Is Nothing Then
                    dgrdDashBoard1.DataSource = dsDashBoard.Tables("DashBoard1")
                    ' Captions are read by position, so a present DashBoard7 needs a row at index
                    ' 6 of table 0 even if DashBoard1 to 6 are absent; a missing row throws, and
                    ' the catch then skips every later block.
                    lblDashBoard1.Text = dsDashBoard.Tables(0).Rows(0).Item("CAPTION")
                    lblDashBoard1.Visible = True
                    ' Only visible columns are resized, each to the width that fits its header and
                    ' all cells.
                    For intColIndex = 0 To dgrdDashBoard1.Columns.Count - 1
                        If dgrdDashBoard1.Columns(intColIndex).Visible = True Then
                            dgrdDashBoard1.AutoResizeColumn(intColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard2") Is Nothing Then
                    dgrdDashBoard2.DataSource = dsDashBoard.Tables("DashBoard2")
                    lblDashBoard2.Text = dsDashBoard.Tables(0).Rows(1).Item("CAPTION")
                    lblDashBoard2.Visible = True
                    For intBaseColIndex = 0 To dgrdDashBoard2.Columns.Count - 1
                        If dgrdDashBoard2.Columns(intBaseColIndex).Visible = True Then
                            dgrdDashBoard2.AutoResizeColumn(intBaseColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard3") Is Nothing Then
                    dgrdDashBoard3.DataSource = dsDashBoard.Tables("DashBoard3")
                    lblDashBoard3.Text = dsDashBoard.Tables(0).Rows(2).Item("CAPTION")
                    lblDashBoard3.Visible = True
                    For intStkOrderColIndex = 0 To dgrdDashBoard3.Columns.Count - 1
                        If dgrdDashBoard3.Columns(intStkOrderColIndex).Visible = True Then
                            dgrdDashBoard3.AutoResizeColumn(intStkOrderColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard4") Is Nothing Then
                    dgrdDashBoard4.DataSource = dsDashBoard.Tables("DashBoard4")
                    lblDashBoard4.Text = dsDashBoard.Tables(0).Rows(3).Item("CAPTION")
                    lblDashBoard4.Visible = True
                    For intPurOrderColIndex = 0 To dgrdDashBoard4.Columns.Count - 1
                        If dgrdDashBoard4.Columns(intPurOrderColIndex).Visible = True Then
                            dgrdDashBoard4.AutoResizeColumn(intPurOrderColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard5") Is Nothing Then
                    dgrdDashBoard5.DataSource = dsDashBoard.Tables("DashBoard5")
                    lblDashBoard5.Text = dsDashBoard.Tables(0).Rows(4).Item("CAPTION")
                    lblDashBoard5.Visible = True
                    For intExpandedStockColIndex = 0 To dgrdDashBoard5.Columns.Count - 1
                        If dgrdDashBoard5.Columns(intExpandedStockColIndex).Visible = True Then
                            dgrdDashBoard5.AutoResizeColumn(intExpandedStockColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard6") Is Nothing Then
                    dgrdDashBoard6.DataSource = dsDashBoard.Tables("DashBoard6")
                    lblDashBoard6.Text = dsDashBoard.Tables(0).Rows(5).Item("CAPTION")
                    lblDashBoard6.Visible = True
                    For intTransferOrderColIndex = 0 To dgrdDashBoard6.Columns.Count - 1
                        If dgrdDashBoard6.Columns(intTransferOrderColIndex).Visible = True Then
                            dgrdDashBoard6.AutoResizeColumn(intTransferOrderColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard7") Is Nothing Then
                    dgrdDashBoard7.DataSource = dsDashBoard.Tables("DashBoard7")
                    lblDashBoard7.Text = dsDashBoard.Tables(0).Rows(6).Item("CAPTION")
                    lblDashBoard7.Visible = True
                    For intInvOutstandingColIndex = 0 To dgrdDashBoard7.Columns.Count - 1
                        If dgrdDashBoard7.Columns(intInvOutstandingColIndex).Visible = True Then
                            dgrdDashBoard7.AutoResizeColumn(intInvOutstandingColIndex, DataGridViewAutoSizeColumnMode.AllCells)
                        End If
                    Next
                End If

            Else
                ' Hiding TableLayoutPanel1 removes every dashboard grid and label at once.
                TableLayoutPanel1.Visible = False
            End If

            Me.Cursor = Cursors.Default
        Catch Ex As Exception
            ' Any failure in the fetch, binding or captions is shown as a critical message and the
            ' window stays open.
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Every returnParamValue lookup in this window reads the file deleted here, so no lookup can
    ''' succeed after closing; File.Delete does nothing when the file is already absent.
    ''' </summary>
    Private Sub FrmMDI_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        File.Delete(gstrFilePath_IbisParameter & "IbisParameters.xml")
    End Sub
    ''' <summary>
    ''' The key is built by appending the type to a fixed prefix: "Shortage" looks up
    ''' ApprovalRequiredForSamShortage.
    ''' </summary>
    Private Function CheckApprovalRequiredForSam(ByVal strSamType As String) As Boolean
        Dim objMiscItems As New BusServices.bsMiscelleanous
        Dim strfileName As String
        strfileName = gstrFilePath_IbisParameter & "IbisParameters.xml"
        ' Assigning to the function name sets the return value: True only when the parameter
        ' text is TRUE in any case, so a missing parameter gives False.
        CheckApprovalRequiredForSam = UCase(objMiscItems.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "ApprovalRequiredForSam" & strSamType, strfileName, "")) = "TRUE"
        objMiscItems = Nothing
    End Function
    ''' <summary>
    ''' Sets the Visible state of the main menu items from company parameters and from pending
    ''' approval requests. Each block reads one parameter for the current company, LOB and location
    ''' codes from the parameters XML file and compares it with fixed strings. Any value other than
    ''' the ones tested falls to the Else branch or, where there is no Else, leaves the item as it
    ''' already was. Blocks run from top to bottom and several of them set the same items, so the
    ''' last block to assign an item decides it. Reordering blocks therefore changes what the user
    ''' sees.
    ''' </summary>
    Private Function CheckMenuVisible() As Boolean

        Dim objbsMiscelleanous As BusServices.bsMiscelleanous
        Dim strParamFileName, strParamValue As String
        Dim objPRLoginData As BusServices.WsLoginData.WsLoginData
        Dim DsApproval As DataSet
        Dim strltrparamFileName As String
        ' One helper instance serves every parameter read in this method and is released at the
        ' end.
        objbsMiscelleanous = New BusServices.bsMiscelleanous
        ' Plain concatenation adds no separator, so gstrFilePath_IbisParameter must already end
        ' with one for the file name to land inside that folder.
        strltrparamFileName = gstrFilePath_IbisParameter & "IbisParameters.xml"

        ' Only the exact value "-" hides Reports. An empty result or any other value shows it.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "NetworkCredentials", strltrparamFileName, "")
        If strParamValue = "-" Then
            mnuReports.Visible = False
        Else
            mnuReports.Visible = True
        End If
        ' Exactly one of the two discount items is visible. The same parameter is read again
        ' further down to choose between the two discount request items in the same way.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSchemeDiscCustomerwise", strltrparamFileName, "")


        If strParamValue = "TRUE" Then
            MnuSchemeDisc.Visible = True
            mnuCNDiscount.Visible = False
        Else
            MnuSchemeDisc.Visible = False
            mnuCNDiscount.Visible = True
        End If

        'Parameter for PayinBook/Payinslip Auto Generated
        strParamValue = ""
        ' The payin slip item appears only when slip numbers are set to auto-generate.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPayinSlipNoAutoGenerated", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuPayinSlip.Visible = True
        Else
            mnuPayinSlip.Visible = False
        End If

        '24 FEb 2010 Change FOR Item Level Discount
        strParamValue = ""
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMultipleSchemesEntry", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuSchemeEntry.Visible = True
        Else
            mnuSchemeEntry.Visible = False
        End If

        strParamValue = ""
        ' This pair is decided again by the PriceDiffForm block that follows, so the choice made
        ' here does not last past that block.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPriceDiff", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuCNPriceDiff.Visible = True
            mnuCNPO.Visible = False
        Else
            mnuCNPriceDiff.Visible = False
            mnuCNPO.Visible = True
        End If

        'Checking CNPriceDifference
        strParamValue = ""
        ' Every branch sets both items. NEW shows the price difference item, OLD shows the
        ' overcharge item, and BOTH shows the two. A missing or unrecognised value hides both.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "PriceDiffForm", strltrparamFileName, "")
        If strParamValue = "NEW" Then
            mnuCNPriceDiff.Visible = True
            mnuCNPO.Visible = False
        ElseIf strParamValue = "OLD" Then
            mnuCNPriceDiff.Visible = False
            mnuCNPO.Visible = True
        ElseIf strParamValue = "BOTH" Then
            mnuCNPriceDiff.Visible = True
            mnuCNPO.Visible = True
        Else
            mnuCNPriceDiff.Visible = False
            mnuCNPO.Visible = False
        End If

        '11 DEC 2012 Parameter For IN/OUT
        strParamValue = ""
        ' TRUE swaps the issue/receive pair for the non-saleable STN/GRN pair. mnuIssueReceived
        ' and mnuNonSaleableGRN can still be hidden by the next block.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrNonSaleableSTN", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuNonSaleableSTN.Visible = True
            mnuNonSaleableGRN.Visible = True
            mnuIssueToLocation.Visible = False
            mnuIssueReceived.Visible = False
        Else
            mnuNonSaleableSTN.Visible = False
            mnuNonSaleableGRN.Visible = False
            mnuIssueToLocation.Visible = True
            mnuIssueReceived.Visible = True
        End If

        'Parameter for visibility of all transactions
        strParamValue = ""
        ' With no Else branch, any value other than TRUE leaves every item below as earlier code
        ' set it. The gstrPDCMasterNew block runs later and assigns mnuPDC and mnuPostDtChq again,
        ' so one of those two can reappear even when this block hid it.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFRCSalesMenu", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuBankBook.Visible = False
            mnuBlankChq.Visible = False
            mnuPostDtChq.Visible = False
            mnuPDC.Visible = False
            mnuIssueReceived.Visible = False
            mnuNonSaleableGRN.Visible = False
            mnuTransfer.Visible = False
            mnuSales.Visible = False
            mnuCashMemo.Visible = False
            MnuPurchaseReturn.Visible = False
            mnuRGA.Visible = False
            MnuPurchaseReturn.Visible = False
            mnuIssueToScrap.Visible = False
            mnuDivisionTransfer.Visible = False
            mnuFrcEntry.Visible = False
            mnuRGAFrc.Visible = False
            mnuReceipts.Visible = False
            mnuPayments.Visible = False
            mnucredit.Visible = False
            MenuItem7.Visible = False
            MenuItem6.Visible = False
            MenuItem8.Visible = False
            MenuItem5.Visible = False
            mnuMatching.Visible = False
            mnuJV.Visible = False
            mnuOpening.Visible = False
            MnuOrderApp.Visible = False
        End If


        strParamValue = ""

        ' The two in-transit cheque items always share one visibility state.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIntransitCheques", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuIntransitChq.Visible = True
            mnuIntransitCheques.Visible = True
        Else
            mnuIntransitChq.Visible = False
            mnuIntransitCheques.Visible = False
        End If

        ' This item depends on a fixed company code in the code, not on a parameter.
        If gStrCompCode = "GLEN" Then
            mnuMfgExpDateUpdation.Visible = True
        Else
            mnuMfgExpDateUpdation.Visible = False
        End If


        'to show approval requests at user level
        DsApproval = New DataSet
        ' GetApprovalReasons replaces the empty DataSet built on the previous line.
        objPRLoginData = New BusServices.WsLoginData.WsLoginData
        ' The code below expects a table named "Approval" with DOC_TYPE and DOC_SUB_TYPE columns.
        ' If that table is missing, Tables("Approval") yields Nothing and the next line fails.
        DsApproval = objPRLoginData.GetApprovalReasons(gStrCompCode, gStrLOBCode, gStrLocCode)


        ' Each RowFilter assignment replaces the previous filter on the shared DefaultView rather
        ' than adding to it, and Count gives the rows that pass the current filter. Any pending
        ' request whose type is not 'O' shows the general request menu. For example, a single 'R'
        ' row makes both mnuRequest and mnuRgaRequest visible.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE<>'O'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuRequest.Visible = True
        Else
            mnuRequest.Visible = False

        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='R'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuRgaRequest.Visible = True
        Else
            mnuRgaRequest.Visible = False

        End If

        ' This is true for any credit-note request, whatever its sub type.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuCNReuqest.Visible = True
        Else
            mnuCNReuqest.Visible = False
        End If

        ' These sub-type codes are the same reason codes the note handlers below pass as
        ' gstrCDReasonType. C000001 is the miscellaneous credit note, C000002 is price overcharge,
        ' and C000003 is sales tax overcharge.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000001'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuMiscCNRequest.Visible = True
        Else
            mnuMiscCNRequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000002'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuCNPORequest.Visible = True
        Else
            mnuCNPORequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000003'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuCNSTORequest.Visible = True
        Else
            mnuCNSTORequest.Visible = False
        End If

        ' Sub type C000005 matches the scheme-discount credit note. The filter is set before the
        ' parameter read, and the count is taken after it.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000005'"
        ' Example: with pending C000005 rows and the value TRUE, only mnuCNSchDiscRequest shows.
        ' With rows and any other value, only mnuCNDiscRequest shows. With no rows, both stay
        ' hidden. This mirrors the MnuSchemeDisc/mnuCNDiscount choice at the top.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSchemeDiscCustomerwise", strltrparamFileName, "")
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuCNDiscRequest.Visible = True
            mnuCNSchDiscRequest.Visible = False
            If strParamValue = "TRUE" Then
                mnuCNSchDiscRequest.Visible = True
                mnuCNDiscRequest.Visible = False
            End If
        Else
            mnuCNSchDiscRequest.Visible = False
            mnuCNDiscRequest.Visible = False
        End If

        ' This count decides mnuCNPDRequest only when PriceDiffForm is not OLD, NEW, BOTH or
        ' PDCNInst. For those four values, the later PriceDiffForm block sets the item whether or
        ' not any C000017 rows are pending.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000017'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuCNPDRequest.Visible = True
        Else
            mnuCNPDRequest.Visible = False
        End If

        ' This is true for any debit-note request. The sub-type filters that follow match the D
        ' codes used by the debit note handlers.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuDNRequest.Visible = True
        Else
            mnuDNRequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000001'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuMiscDNRequest.Visible = True
        Else
            mnuMiscDNRequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000002'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuDNPURequest.Visible = True
        Else
            mnuDNPURequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000003'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuDNSTORequest.Visible = True
        Else
            mnuDNSTORequest.Visible = False
        End If

        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='D' AND DOC_SUB_TYPE='D000004'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            mnuDNIntRequest.Visible = True
        Else
            mnuDNIntRequest.Visible = False
        End If


        ' Purchase return requests are matched on DOC_TYPE 'P' alone.
        DsApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='P'"
        If DsApproval.Tables("Approval").DefaultView.Count > 0 Then
            MnuPurchaseReturnRequest.Visible = True
        Else
            MnuPurchaseReturnRequest.Visible = False
        End If

        strParamValue = ""
        ' With no Else branch, an empty or unrecognised value leaves both order entry items in the
        ' state they already had. BOTH also renames the new item so users can tell the two apart.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "OrderEntryForm", strltrparamFileName, "")
        If (strParamValue = "OLD") Then
            mnuSaleOrder.Visible = True
            mnuInvOrdEntryNew.Visible = False
        ElseIf (strParamValue = "NEW") Then
            mnuSaleOrder.Visible = False
            mnuInvOrdEntryNew.Visible = True
        ElseIf (strParamValue = "BOTH") Then
            mnuSaleOrder.Visible = True
            mnuInvOrdEntryNew.Visible = True
            mnuInvOrdEntryNew.Text = "Order Entry Beta"
        End If

        strParamValue = ""
        ' This follows the same OLD/NEW/BOTH pattern as the order entry block, including the
        ' rename for BOTH.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "PacklistForm", strltrparamFileName, "")
        If (strParamValue = "OLD") Then
            mnuSalePacklist.Visible = True
            mnuPackListInvNew.Visible = False
        ElseIf (strParamValue = "NEW") Then
            mnuSalePacklist.Visible = False
            mnuPackListInvNew.Visible = True
        ElseIf (strParamValue = "BOTH") Then
            mnuSalePacklist.Visible = True
            mnuPackListInvNew.Visible = True
            mnuPackListInvNew.Text = "Packlist Beta"
        End If
        strParamValue = ""

        strParamValue = ""
        ' The RTGS cheque item appears only for TRUE.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnRTGSChequeEntry", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuRTGSCheques.Visible = True
        Else
            mnuRTGSCheques.Visible = False
        End If

        strParamValue = ""
        ' The RA JV item appears only for TRUE.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnRA_JV", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuRAJV.Visible = True

        Else
            mnuRAJV.Visible = False
        End If

        strParamValue = ""

        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeLimitInHierarchyMaster", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuDoctorFreeLimit.Visible = True
        Else
            mnuDoctorFreeLimit.Visible = False
        End If

        strParamValue = ""
        ' This runs after the gstrFRCSalesMenu block, so it decides mnuPDC and mnuPostDtChq last.
        ' TRUE shows the new PDC item together with cheque deposit. Anything else shows only the
        ' old post-dated cheque item.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPDCMasterNew", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuPDC.Visible = True
            mnuPostDtChq.Visible = False
            mnuChqDeposit.Visible = True

        Else
            mnuPDC.Visible = False
            mnuPostDtChq.Visible = True
            mnuChqDeposit.Visible = False
        End If

        strParamValue = ""

        ' The F form and C form items always share one visibility state.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFFormUpdationinGRN", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuFForm.Visible = True
            mnuCForm.Visible = True
        Else
            mnuFForm.Visible = False
            mnuCForm.Visible = False
        End If

        'Price Difference Form
        strParamValue = ""
        ' PriceDiffForm is read a second time to set six items. OLD shows the old form and its
        ' request item. NEW shows the new form and its request item. BOTH shows all six and
        ' renames the new form. PDCNInst shows only the Insti pair. Any other value sets none of
        ' the six, so mnuCNPriceDiff keeps the result of the earlier PriceDiffForm block and
        ' mnuCNPDRequest keeps the C000017 count result.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "PriceDiffForm", strltrparamFileName, "")

        If (strParamValue = "OLD") Then
            mnuCNPriceDiff.Visible = True
            mnuCNPriceDiffNew.Visible = False
            mnuCNPDRequest.Visible = True
            mnuCNPDRequestNew.Visible = False
            mnuCNPDRequestInsti.Visible = False
            mnuCNPriceDiffInsti.Visible = False
        ElseIf (strParamValue = "NEW") Then
            mnuCNPriceDiff.Visible = False
            mnuCNPriceDiffNew.Visible = True
            mnuCNPDRequest.Visible = False
            mnuCNPDRequestInsti.Visible = False
            mnuCNPDRequestNew.Visible = True
            mnuCNPriceDiffInsti.Visible = False
        ElseIf (strParamValue = "BOTH") Then
            mnuCNPriceDiff.Visible = True
            mnuCNPriceDiffNew.Visible = True
            mnuCNPDRequest.Visible = True
            mnuCNPDRequestNew.Visible = True
            mnuCNPriceDiffNew.Text = "PriceDiffForm Beta"
            mnuCNPDRequestInsti.Visible = True
            mnuCNPriceDiffInsti.Visible = True
        ElseIf (strParamValue = "PDCNInst") Then
            mnuCNPDRequestInsti.Visible = True
            mnuCNPriceDiffInsti.Visible = True
            mnuCNPriceDiff.Visible = False
            mnuCNPriceDiffNew.Visible = False
            mnuCNPDRequest.Visible = False
            mnuCNPDRequestNew.Visible = False
        End If


        strParamValue = ""
        ' The bounce letter item appears only for TRUE. The commission, administrator and due date
        ' blocks below follow the same TRUE-or-hidden rule.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBounceLetter", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuBounceLetter.Visible = True
        Else
            mnuBounceLetter.Visible = False
        End If

        strParamValue = ""
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCommissionMenu", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuCommission.Visible = True
        Else
            mnuCommission.Visible = False
        End If

        strParamValue = ""
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnshowadministratorMenu", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuAdministrator.Visible = True
        Else
            mnuAdministrator.Visible = False
        End If

        strParamValue = ""
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrDueDateForm", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuDueDate.Visible = True
        Else
            mnuDueDate.Visible = False
        End If

        'Show Menu as per Parameter

        strParamValue = ""
        ' TRUE shows the three STN01 items but does not change the six stockist/retailer items,
        ' which keep the state they had before. Any other value hides all nine.
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnShowMultipleInvoiceSTNSeries", strltrparamFileName, "")
        If strParamValue = "TRUE" Then
            mnuSTN01OrderEntry.Visible = True
            mnuSTN01Packlist.Visible = True
            mnuSTN01OrderProcess.Visible = True
        Else

            mnuOrderEntryForStockist.Visible = False
            mnuOrderEntryForRetailer.Visible = False
            mnuSalesStockistPacklist.Visible = False
            mnuSalesRetailorPacklist.Visible = False
            mnuOrderProcessStockistInv.Visible = False
            mnuOrderProcessRetailorInv.Visible = False

            mnuSTN01OrderEntry.Visible = False
            mnuSTN01Packlist.Visible = False
            mnuSTN01OrderProcess.Visible = False

        End If

        'Show Menu option
        strParamValue = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstTaxesForNonSaleableSTN", strltrparamFileName, "")
        ' The strParamValue here comes from the gstTaxesForNonSaleableSTN read just above.
        If strParamValue = "TRUE" Then
            mnuNonSaleableSTNwithTaxes.Visible = True
        Else
            mnuNonSaleableSTNwithTaxes.Visible = False
        End If

        ' This drops the helper reference once every parameter has been read.
        objbsMiscelleanous = Nothing

    End Function
    ''' <summary>
    ''' Dispatches on the pressed toolbar button by comparing references; a button that matches none
    ''' of the branches does nothing. PATH is split on ";" into directory entries, but only the
    ''' calculator branch uses them.
    ''' </summary>
    Private Sub TbMenu_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles TbMenu.ButtonClick
        Dim mProgramToExec As String
        Dim mProgramName As String
        Dim mVar As String
        Dim arrPath() As String
        Dim mstrPrgFilesPath As Object = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Dim path As String
        path = Environment.GetEnvironmentVariable("PATH")
        arrPath = Split(path, ";")
        If e.Button Is TbExit Then
            ' Exit goes through the menu exit handler, passing the toolbar as sender and the
            ' toolbar event arguments as e.
            mnuExit_Click(sender, e)
        ElseIf e.Button Is TbCalc Then
            mProgramName = "Calc.exe"
            ' The loop does not stop at the first match, so the last PATH directory that holds the
            ' program wins. With PATH "C:\A;C:\B" and the program present in both, C:\B\Calc.exe
            ' is the one run.
            For Each mVar In arrPath
                If System.IO.File.Exists(mVar & "\" & mProgramName) Then
                    mProgramToExec = mVar & "\" & mProgramName
                End If
            Next mVar
            ' Window style 2 is AppWinStyle.MinimizedFocus, so the program starts minimized with
            ' focus. Shell returns the process ID, which is kept in mDblStatus, and the path is
            ' trimmed on both sides before launch.
            mDblStatus = Shell(LTrim(RTrim(mProgramToExec.ToString())), 2)
        ElseIf e.Button Is TbExcel Then

            ' Looks under the Program Files folder in the fixed order Office10, Office12, Office11
            ' and launches the first executable that exists, using style 3,
            ' AppWinStyle.MaximizedFocus. If none exists, nothing is launched and no message is
            ' shown.
            mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office10\Excel.exe"
            If System.IO.File.Exists(mProgramToExec) = True Then
                mDblStatus = Shell(mProgramToExec, 3)
            Else
                mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office12\Excel.exe"
                If System.IO.File.Exists(mProgramToExec) = True Then
                    mDblStatus = Shell(mProgramToExec, 3)
                Else
                    mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office11\Excel.exe"
                    If System.IO.File.Exists(mProgramToExec) = True Then
                        mDblStatus = Shell(mProgramToExec, 3)
                    End If
                End If
            End If
        ElseIf e.Button Is TbExplorer Then
            ' This branch launches without an existence check, and Shell raises
            ' FileNotFoundException when the file is absent.
            mProgramToExec = mstrPrgFilesPath & "\Internet Explorer\IEXPLORE.EXE"
            mDblStatus = Shell(mProgramToExec, 3)


        ElseIf e.Button Is TbWord Then

            ' Same Office10, Office12, Office11 search as the spreadsheet branch, this time for
            ' the word-processor executable.
            mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office10\winword.exe"
            If System.IO.File.Exists(mProgramToExec) = True Then
                mDblStatus = Shell(mProgramToExec, 3)
            Else
                mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office12\winword.exe"
                If System.IO.File.Exists(mProgramToExec) = True Then
                    mDblStatus = Shell(mProgramToExec, 3)
                Else
                    mProgramToExec = mstrPrgFilesPath & "\Microsoft Office\Office11\winword.exe"
                    If System.IO.File.Exists(mProgramToExec) = True Then
                        mDblStatus = Shell(mProgramToExec, 3)
                    End If
                End If
            End If
        ElseIf e.Button Is TbRefreshDashBoard Then
            ' FillDetails is called only when this toolbar button is pressed.
            Call FillDetails()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the master screens, the About form gets no menu item name, and no menus are disabled
    ''' after it opens.
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmAbout

        Obj = New FrmAbout
        Obj.MdiParent = Me
        Obj.Show()


        Cursor = Cursors.Default
    End Sub
    Private Sub mnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePassword.Click
        ' This uses the Visual Basic default instance rather than New. A second click while the
        ' window is open shows the same instance again instead of creating another one.
        FrmChangePassword.MdiParent = Me
        FrmChangePassword.Show()
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' On a click of the Window menu, the panel is moved to the back of its sibling controls'
    ''' z-order, so the other siblings are drawn over it. The panel is reached through objFrmMdi,
    ''' not Me.
    ''' </summary>
    Private Sub mnuWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindow.Click
        objFrmMdi.TableLayoutPanel1.SendToBack()
    End Sub
    Private Sub mnuWindow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindow.Disposed

    End Sub
    Private Sub mnuWindow_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuWindow.DrawItem

    End Sub
    ''' <summary>
    ''' The same z-order change also happens on Popup, so the panel goes back as soon as the menu
    ''' opens, not only on a click.
    ''' </summary>
    Private Sub mnuWindow_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindow.Popup
        objFrmMdi.TableLayoutPanel1.SendToBack()
    End Sub
    Private Sub mnuWindow_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindow.Select

    End Sub
    ''' <summary>
    ''' Pushes this branch's data to head office through two web-service proxies. The whole handler
    ''' runs only when the global location code is not "HDOF", so at head office the click does
    ''' nothing. The user must also answer Yes, and any other answer leaves everything untouched. An
    ''' exception from either proxy or from reading the dataset lands in the Catch, which restores
    ''' the cursor and shows the exception text.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        Try


            If gStrLocCode <> "HDOF" Then
                ' The prompt is modal and blocks until answered, so no service call starts without
                ' an explicit Yes.
                If MsgBox("Export Data????", vbYesNo + vbQuestion) = vbYes Then
                    Dim lngEndId As Long, strMsg As String
                    Dim dtsExport As New System.Data.DataSet
                    ' The wait cursor is set before the proxies are created, so it also covers the
                    ' time spent building the proxies, not only the remote calls.
                    Me.Cursor = Cursors.AppStarting
                    ' The two proxies play opposite roles here. The export proxy builds the data
                    ' at this branch, while the import proxy supplies the end id and then receives
                    ' the finished dataset.
                    Dim wsObj As New BusServices.WsExport.WsExport
                    Dim wsImport As New BusServices.WsImport.WsImport
                    ' The end id is asked for "HDOF", not for this location, and is handed to
                    ' ExportData, so the export is bounded by head office's end id.
                    lngEndId = wsImport.GetEndID("HDOF")
                    ' The returned string doubles as the error channel: an empty string means
                    ' success, and anything else is shown as a critical message while the dataset
                    ' is not sent. dtsExport is read right after this call, so ExportData is
                    ' relied on to fill it.
                    strMsg = wsObj.ExportData(gStrCompCode, gStrLocCode, dtsExport, lngEndId)
                    If strMsg <> "" Then
                        Me.Cursor = Cursors.Default
                        MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                    Else
                        ' Only a dataset with at least one table goes on to
                        ' ExecuteExportedQueries. Whatever text that call returns is shown as an
                        ' information message, and is not checked for failure.
                        If dtsExport.Tables.Count > 0 Then
                            strMsg = wsImport.ExecuteExportedQueries(dtsExport)
                            Me.Cursor = Cursors.Default
                            MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The cursor is reset here as well, because an exception can interrupt the normal path
            ' while the wait cursor is still set.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Pulls head-office data into this branch. It mirrors the export handler, with the same "HDOF"
    ''' guard and Yes/No prompt, but the two proxies swap roles.
    ''' </summary>
    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        Try
            If gStrLocCode <> "HDOF" Then
                If MsgBox("Import HO Data????", vbYesNo + vbQuestion) = vbYes Then
                    Dim lngEndId As Long, strMsg As String, strRes As String
                    Dim wsObj As New BusServices.WsExport.WsExport
                    Dim wsImport As New BusServices.WsImport.WsImport
                    Dim dtsExport As New System.Data.DataSet
                    Me.Cursor = Cursors.AppStarting
                    ' Here the end id comes from the export proxy and is asked for this branch's
                    ' own location code. The export path, by contrast, asks the import proxy for
                    ' "HDOF".
                    lngEndId = wsObj.GetEndID(gStrLocCode)
                    ' The third argument is passed as an empty string. strMsg is not treated as an
                    ' error on its own; the outcome is decided by what came back in dtsExport.
                    strMsg = wsImport.ImportData(gStrCompCode, gStrLocCode, "", dtsExport, lngEndId)
                    ' There are three outcomes. If the first table has rows, they go to
                    ' ExecuteImportedQueries and its text is shown as information. If the first
                    ' table is empty, strMsg is shown as critical only when it is non-empty. If
                    ' there are no tables at all, strMsg is shown as critical even when it is
                    ' empty. Only the first table's row count is tested.
                    If dtsExport.Tables.Count > 0 Then
                        If dtsExport.Tables(0).Rows.Count > 0 Then
                            ' The rows are handed back to the export proxy, the same service that
                            ' produced the end id, not to the import proxy that fetched them.
                            strRes = wsObj.ExecuteImportedQueries(dtsExport)
                            Me.Cursor = Cursors.Default
                            MsgBox(strRes, MsgBoxStyle.Information, "Message")
                        Else
                            If strMsg <> "" Then
                                Me.Cursor = Cursors.Default
                                MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                    End If
                End If
            End If
        Catch ex As Exception
            ' This also catches failures of any of the three remote calls, so a service error
            ' surfaces as its exception message, not as strMsg.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub mnuPerformance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPerformance.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmPerformance As FrmPerformance
        objFrmPerformance = New FrmPerformance
        With objFrmPerformance
            .MdiParent = Me
            .strMnuItem = "mnuDueDate"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Logging out closes every MDI child, then compares the database version reported by
    ''' FrmLogin.GetDBVersion with this application's product version. On a mismatch the user gets a
    ''' message and no login dialog appears. Otherwise the login dialog is shown modally. The main
    ''' window's load handler runs again only if a company was selected in that dialog; otherwise
    ''' the window stays with all children closed.
    ''' </summary>
    Private Sub lblLogOut_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim ChildForm As Form
        ' Form.MdiChildren returns an array, so closing forms while looping over it does not
        ' disturb the loop.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
        Dim frmObj As New FrmLogin
        ' This is an exact string comparison, so any difference at all blocks the login, whether
        ' the database version is newer or older.
        If frmObj.GetDBVersion() <> Application.ProductVersion.ToString Then
            MsgBox("This Application is of an older version. Please contact H.O")
            frmObj = Nothing
        Else

            ' ShowDialog blocks until the login form closes, so the company check that follows
            ' sees the user's final choice.
            frmObj.ShowDialog()
            If Not frmObj.CmbCompany.SelectedItem Is Nothing Then
                ' The Load handler is called directly, with this link click's sender and arguments
                ' passed through.
                FrmMDI_Load(sender, e)
            End If
        End If
    End Sub
    Private Sub TableLayoutPanel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
    ''' <summary>
    ''' This handler uses the form's default instance through its class name, a Visual Basic
    ''' feature. Repeated clicks therefore return the same window, and no menu key, cursor change or
    ''' disableMenus call is applied.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        FrmReportsRights.MdiParent = Me
        FrmReportsRights.Show()
    End Sub
    ''' <summary>
    ''' FrmHierarchy serves two hierarchies, picked by strType: "ATTB" here and "EMP" in the
    ''' employee hierarchy handler. Each passes its own menu key.
    ''' </summary>
    Private Sub mnuMISAttributes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMISAttributes.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmHierarchy As FrmHierarchy
        objFrmHierarchy = New FrmHierarchy
        With objFrmHierarchy
            .MdiParent = Me
            .strMnuItem = "mnuMISAttributes"
            .strType = "ATTB"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The sales target form is opened without changing the cursor, but disableMenus still runs.
    ''' </summary>
    Private Sub mnuMIASalesTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMIASalesTarget.Click
        Dim FrmObj As FrmMISTarget
        FrmObj = New FrmMISTarget

        With FrmObj
            .MdiParent = Me
            .strMnuItem = "mnuMIASalesTarget"
            .Text = "MIS Sales Target"
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMISEmpHierarchy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMISEmpHierarchy.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmHierarchy As FrmHierarchy
        objFrmHierarchy = New FrmHierarchy
        With objFrmHierarchy
            .MdiParent = Me
            .strMnuItem = "mnuMISEmpHierarchy"
            .strType = "EMP"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDoctorFreeLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoctorFreeLimit.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmCust As FrmDoctorFreeLimit
        objFrmCust = New FrmDoctorFreeLimit
        With objFrmCust
            .MdiParent = Me
            .strMnuItem = "mnuDoctorFreeLimit"
            .Text = "Doctor Free Value Limit Master"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The MIS customer hierarchy has its own form class, unlike the attribute and employee
    ''' hierarchies, which share FrmHierarchy.
    ''' </summary>
    Private Sub mnuMISCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMISCustomer.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmHierarchy As FrmMISCustomerHierarchy
        objFrmHierarchy = New FrmMISCustomerHierarchy
        With objFrmHierarchy
            .MdiParent = Me
            .strMnuItem = "mnuMISCustomer"
            .Text = "MIS Customer Hierarchy"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmployee.Click
        Me.Cursor = Cursors.AppStarting
        Dim objfEmp As frmEmployee
        objfEmp = New frmEmployee
        With objfEmp
            .MdiParent = Me
            .strMnuItem = "mnuEmployee"
            .Text = "Employee Master"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Cheque number update and cheque clearance are separate form classes, each opened with just
    ''' its menu key.
    ''' </summary>
    Private Sub mnuChequeUpdation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChequeUpdation.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmChq As FrmChqNoUpdate
        objFrmChq = New FrmChqNoUpdate
        With objFrmChq
            .MdiParent = Me
            .strMnuItem = "mnuChequeUpdation"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuChqClearance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChqClearance.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmChq As FrmChqClearance
        objFrmChq = New FrmChqClearance
        With objFrmChq
            .MdiParent = Me
            .strMnuItem = "mnuChqClearance"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Month close is limited to head office. At any location other than "HDOF", a critical message
    ''' is shown and no form opens. The cursor change and the disableMenus call happen only on the
    ''' head-office path.
    ''' </summary>
    Private Sub mnuMonthCloseController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonthCloseController.Click
        If gStrLocCode <> "HDOF" Then
            MsgBox("You don't have rights to Close the Month.Please Contact HO", MsgBoxStyle.Critical, "Message")
        Else
            Me.Cursor = Cursors.AppStarting
            Dim objFrmMonthClose As FrmMonthCloseController
            objFrmMonthClose = New FrmMonthCloseController
            With objFrmMonthClose
                .MdiParent = Me
                .strMnuItem = "mnuMonthCloseController"
                .Text = "Month Close Controller"
                .Show()
            End With
            Me.Cursor = Cursors.Default
            disableMenus(sender, Me)
        End If
    End Sub
    ''' <summary>
    ''' Acts as the MDI container that turns each menu click into a child screen. Each handler
    ''' creates a new form, makes this window its MDI parent, sets the public fields that tell a
    ''' shared form which document, transaction or reason type to work on, gives it a title and
    ''' shows it. Most handlers then pass the clicked item and this window to disableMenus, and many
    ''' show an AppStarting cursor while the child is built. Stock adjustment entries first ask
    ''' CheckApprovalRequiredForSam and refuse to open when it returns False, and global batch hold
    ''' is limited to one location code. A status bar panel click closes every child, compares the
    ''' database version with the application's, shows the login modally and, when a company is
    ''' chosen, runs FrmMDI_Load again.
    ''' </summary>
    Private Sub mnuIbis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIbis.Click
        ' The cursor belongs to this window and is set back to Default right after Show, so it
        ' covers only the construction and first display of the child.
        Cursor = Cursors.AppStarting
        ' This screen gets no strMnuItem and no disableMenus call, unlike most handlers below.
        Dim frm As New frmIBIS
        frm.MdiParent = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub
    Private Sub mnuSam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSam.Click

    End Sub
    Private Sub mnuRptPayInSlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRptPayInSlip.Click
        ' The report screen opens with no menu name and no disableMenus call.
        Dim frm As New Report
        frm.MdiParent = Me
        frm.Show()
    End Sub
    Private Sub mnuRoadPermit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRoadPermit.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmRoadPermit
        frm.MdiParent = Me
        frm.strMnuItem = "mnuRoadPermit"
        frm.Text = "Road Permit Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuUserRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserRights.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmUserRights
        frm.MdiParent = Me
        frm.strMnuItem = "mnuUserRights"
        frm.Text = "User Rights Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuGroupRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupRights.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmGroupRights
        frm.MdiParent = Me
        frm.strMnuItem = "mnuGroupRights"
        frm.Text = "Group Rights Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub ssbar_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ssbar.MouseDoubleClick

    End Sub
    Private Sub ssbar_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles ssbar.PanelClick
        ' Or evaluates all three comparisons, so the status bar must hold at least three panels or
        ' Panels(2) fails. A click on any of the first three starts the re-login.
        If e.StatusBarPanel.Name = ssbar.Panels(0).Name Or e.StatusBarPanel.Name = ssbar.Panels(1).Name Or e.StatusBarPanel.Name = ssbar.Panels(2).Name Then
            Dim bln As Boolean
            ' Only a Yes answer continues. No leaves every child open and does nothing else.
            bln = MsgBox("All Masters/Transactions Screens. will be Closed", MsgBoxStyle.YesNo) = MsgBoxResult.Yes
            If bln = True Then
                ' MdiChildren returns an array of the children, so closing them inside the loop
                ' does not disturb the iteration.
                For Each frm As Form In MdiChildren
                    frm.Close()
                Next
                Dim new_frmLogin As New FrmLogin
                ' The database version is compared as an exact string with
                ' Application.ProductVersion. Any difference in text counts as a mismatch.
                If new_frmLogin.GetDBVersion <> Application.ProductVersion.ToString Then
                    MsgBox("This Application is of an older version. Please contact H.O")
                    ' On a mismatch the children are already closed and the login is never shown,
                    ' so the main window is left with no screens open.
                    new_frmLogin = Nothing
                    Exit Sub
                End If
                ' ShowDialog blocks here until the login window closes.
                new_frmLogin.ShowDialog()
                ' A null SelectedItem means no company was chosen. In that case FrmMDI_Load is
                ' skipped and the window stays empty.
                If Not new_frmLogin.CmbCompany.SelectedItem Is Nothing Then
                    ' FrmMDI_Load runs again with the panel click's sender and arguments rather
                    ' than the original load event's.
                    FrmMDI_Load(sender, e)
                End If
            End If
        End If
    End Sub
    Private Sub mnuPDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPDC.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmPDCheques
        frm.MdiParent = Me
        frm.strMnuItem = "mnuPDC"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuChqDeposit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChqDeposit.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmPDCAdjustments
        frm.MdiParent = Me
        frm.strMnuItem = "mnuChqDeposit"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocation.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmLocation
        frm.MdiParent = Me
        frm.strMnuItem = "mnuLocation"
        frm.Show()
        ' Here disableMenus runs before the cursor is reset, the reverse of most other handlers.
        disableMenus(sender, Me)
        Cursor = Cursors.Default
    End Sub
    Private Sub mnuIntransitChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntransitChq.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBlankCheques
        frm.MdiParent = Me
        ' strChequeType T marks this master as intransit cheques.
        frm.strChequeType = "T"
        frm.Text = "Intransit Cheques Master"
        frm.strMnuItem = "mnuIntransitChq"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSalesTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesTarget.Click
        ' The sales target screen gets a menu name and title only, with no type codes.
        Dim frm As New FrmTarget
        frm.MdiParent = Me
        frm.strMnuItem = "mnuSalesTarget"
        frm.Text = "Sales Target"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuBatchRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchRate.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmBatchMaster
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBatchRate"
        frm.Text = "Batch Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub PicComLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub MenuItem10_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Packs the session globals into one string of "Name = value" pairs, and puts the same
    ''' separator string after every pair, so the string also ends with it. The keys and their order
    ''' are fixed, and the last key keeps its gstr prefix. Values go in exactly as they are, without
    ''' escaping, so a value that contains the separator splits into extra pairs for whatever parses
    ''' this string. An empty global still yields its key, for example "LOBID = " followed by the
    ''' separator.
    ''' </summary>
    Function BuildCommandLine() As String
        Dim strValues As String
        strValues = "CompanyID = " & gStrCompCode & "/*^"
        strValues = strValues & "Mandatory = " & gstrMandatory & "/*^"
        strValues = strValues & "LocationID = " & gStrLocCode & "/*^"
        strValues = strValues & "LOBID = " & gStrLOBCode & "/*^"
        strValues = strValues & "LocationName = " & gstrLocationName & "/*^"
        strValues = strValues & "LOBName = " & gstrLOBName & "/*^"
        strValues = strValues & "LoginDate = " & gStrLoginDate & "/*^"
        strValues = strValues & "UserName = " & gstrUserId & "/*^"
        strValues = strValues & "CompanyName = " & gstrISCompanyName & "/*^"
        strValues = strValues & "CompAddress1 = " & gstrCompAddress1 & "/*^"
        strValues = strValues & "CompAddress2 = " & gstrCompAddress2 & "/*^"
        strValues = strValues & "ReportFolderPath = " & gstrReportsFolderPath & "/*^"
        strValues = strValues & "ReportCaption = " & gstrReportCaption & "/*^"
        strValues = strValues & "gstrReportDSNName = " & gstrReportDSNName & "/*^"

        Return strValues
    End Function
    Private Sub mnuReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReports.Click
        ' Decides at click time how reports open, using the gstrReportApplicationType parameter
        ' read from IbisParameters.xml for the current company, LOB and location. "OFFLINE" runs
        ' the external program at mstrReportExePath and "ONLINE" shows the in-process report
        ' screen. Any other value, including an empty one, opens nothing.
        Try
            Dim Ows As BusServices.bsMiscelleanous
            Ows = New BusServices.bsMiscelleanous
            Dim mstrReportApplicationType As String = Ows.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportApplicationType", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            If mstrReportApplicationType = "OFFLINE" Then
                ' An unset path stops here with a message, before ShowEXE is reached.
                If (mstrReportExePath = "") Then

                    MsgBox("Report Exe Path not Set.", vbInformation, "Message")
                    Exit Sub
                End If
                ShowEXE(mstrReportExePath)
            ElseIf mstrReportApplicationType = "ONLINE" Then
                ' FrmReports is used through its default instance rather than a new object, so the
                ' module name and MDI parent are set again on that shared instance each time
                ' before it is shown.
                FrmReports.mstrModuleName = "SND"
                FrmReports.MdiParent = Me
                FrmReports.Show()
            End If
            ' Runs for every handled report type, so the layout panel behind the MDI children is
            ' pushed back even when nothing was opened.
            TableLayoutPanel1.SendToBack()

            Ows = Nothing
        Catch ex As Exception
            ' Only an exception whose message names the report viewer assembly produces a prompt;
            ' any other exception ends the handler without a message.
            If ex.Message.Contains("Microsoft.ReportViewer.WinForms") Then
                MsgBox("To view reports, you need to install Microsoft Report Viewer " & vbCrLf & " Please download and install from the below mention path." & vbCrLf & " http://download.microsoft.com/download/3/a/e/3aeb7a63-ade6-48c2-9b6a-d3b6bed17fe9/ReportViewer.exe")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Every master-screen handler below follows this sequence: busy cursor, a fresh form instance
    ''' parented to this window, the menu item name passed through strMnuItem, a non-modal Show,
    ''' cursor reset, then disableMenus with the clicked item. Because Show returns at once, the
    ''' cursor goes back to normal as soon as the form appears, not when it closes.
    ''' </summary>
    Private Sub mnuCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomer.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmCustomer
        Obj = New FrmCustomer
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuCustomer"
        Obj.Text = "Customer Master"

        Obj.Show()
        Cursor = Cursors.Default
        ' The sender is cast to the classic MenuItem type, so this handler relies on being raised
        ' by a MenuItem; any other sender type raises InvalidCastException here.
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Same open sequence as the customer screen, applied to the transporter master.
    ''' </summary>
    Private Sub mnuTransporter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTransporter.Click
        Cursor = Cursors.AppStarting
        Dim obj As FrmTransporter
        obj = New FrmTransporter
        obj.MdiParent = Me
        obj.strMnuItem = "mnuTransporter"
        obj.Text = "Transporter Master"

        obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Blank and post-dated cheques share FrmBlankCheques. The two handlers differ only in
    ''' strChequeType ("B" here, "P" in the next handler), the caption and the menu item name.
    ''' </summary>
    Private Sub mnuBlankChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBlankChq.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBlankCheques

        Obj = New FrmBlankCheques
        Obj.MdiParent = Me
        Obj.strChequeType = "B"
        Obj.Text = "Blank Cheques Master"

        Obj.strMnuItem = "mnuBlankChq"
        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Post-dated variant of the cheque screen; it sets type "P" before Show, so the form has the
    ''' value when it loads.
    ''' </summary>
    Private Sub mnuPostDtChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPostDtChq.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBlankCheques

        Obj = New FrmBlankCheques
        Obj.MdiParent = Me
        Obj.strChequeType = "P"
        Obj.Text = "Post Dated Cheques Master"
        Obj.strMnuItem = "mnuPostDtChq"
        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Runs the month close, or the year close when the close type says so, and then ends the whole
    ''' process. The checks run in this order: view right on mnuMonthClose, parameters from
    ''' IbisParameters.xml, login date equal to the period end, then the close type from the
    ''' business layer. Each failed check resets the cursor and returns without changing anything.
    ''' </summary>
    Private Sub mnuMonthClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMonthClose.Click
        Try
            Cursor = Cursors.AppStarting
            Dim strCloseMonth As String
            Dim VFlag As Boolean, AFlag As Boolean, DFlag As Boolean, PFlag As Boolean, CFlag As Boolean, EFlag As Boolean, PrFlag As Boolean
            Dim strTags As String
            Dim sMsg As String
            Dim ownsCm As BusServices.bsMonthClose
            Dim ownsMisc As BusServices.bsMiscelleanous
            Dim strIsLRReqdMnthCls As String
            Dim gstrMnthClsOrderCancellation As String
            Dim strMnthLastName As String
            strCloseMonth = ""

            ownsCm = New BusServices.bsMonthClose
            ownsMisc = New BusServices.bsMiscelleanous
            sMsg = ""
            Dim strxmlFile As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Only VFlag is consulted afterwards; the other rights flags are passed in but not
            ' used in this handler.
            SetRightsAndlabels1("mnuMonthClose", Me, VFlag, AFlag, PrFlag, DFlag, PFlag, EFlag, CFlag)

            If VFlag = False Then
                MsgBox("You don't have rights to Close the Month." & "Please Contact HO", vbCritical, "Message")
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' Each flag is True only when its parameter text is TRUE in any case, so a missing or
            ' other value gives False and the close still starts.
            mblnAutoMonthClose = UCase(ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAutoMonthClose", strxmlFile, "")) = "TRUE"
            strTags = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gStrTags_Company", strxmlFile, "")
            strIsLRReqdMnthCls = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIsLRReqdMnthCls", strxmlFile, "")
            gstrMnthClsOrderCancellation = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMonClOrderCancellation", strxmlFile, "")
            mblnAutoCustMonthClose = UCase(ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAutoCustMonthClose", strxmlFile, "")) = "TRUE"


            ' The dates are compared as strings, so both must have identical text. For example, a
            ' login date of the 30th against an up-to date of the 31st blocks the close.
            If gstrUpToDate <> gStrLoginDate Then
                MsgBox("For Month Close Login Date Should Be MonthEnd Date.", vbInformation + vbOKOnly, "Sales & Distribution")
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' The result selects the branch: "YEAR" asks for two confirmations, "MONTH" asks for
            ' one, and an empty result leads to the error message. strMnthLastName supplies the
            ' month shown in the monthly prompt.
            strCloseMonth = ownsCm.CheckForMonthYearClose(gStrLocCode, gStrCompCode, gStrLoginDate, gStrLOBCode, strMnthLastName)
            If strCloseMonth <> "" Then
                If strCloseMonth = "YEAR" Then
                    ' With automatic month close, the prompt says all divisions are closed;
                    ' otherwise it names only the current LOB.
                    If mblnAutoMonthClose Then
                        sMsg = "THIS PROCESS WILL CLOSE THE CURRENT MONTH AND ALSO THE CURRENT YEAR FOR ALL THE DIVISIONS. " & vbCrLf
                    Else
                        sMsg = "THIS PROCESS WILL CLOSE THE CURRENT MONTH AND ALSO THE CURRENT YEAR FOR " & gstrLOBName & ". " & vbCrLf
                    End If
                    sMsg = sMsg + "INITIALIZE THE NEXT FINANCIAL YEAR. (Y/N) ? "
                    ' vbOKOnly is zero, so the box shows only Yes and No. Answering No returns
                    ' before any close runs.
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Confirmation") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    sMsg = "CAUTION " & vbCrLf
                    sMsg = "CLICK YES IF :       YOU ARE SURE THAT ALL THE TRANSACTIONS IN ALL THE " & vbCr & _
                        Space(30) & " DIVISIONS FOR THE CURRENT YEAR ARE COMPLETED. " & vbCr & _
                        Space(30) & " (CLOSING OF YEAR CANNOT BE UNDONE. RECOMMENDED TO TAKE " & _
                        Space(38) & " BACKUP NOW.) " & vbCrLf & vbCrLf
                    sMsg = sMsg & "CLICK NO  IF :       NOT SURE ABOUT CLOSING." & vbCrLf & vbCrLf
                    ' The second, cautionary confirmation follows the first because a year close
                    ' cannot be undone. Answering No here still returns with nothing changed.
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Caution") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                ElseIf strCloseMonth = "MONTH" Then
                    If mblnAutoMonthClose Then
                        sMsg = "This process will close the current month " & strMnthLastName & " Acrosss all divisions" & vbCrLf
                    Else
                        sMsg = "This process will close the current month " & strMnthLastName & vbCrLf
                    End If
                    sMsg = sMsg + "And initialise next month. (Y/N) ? "
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Sales & Distribution") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                ' The automatic path clears strCloseMonth before calling UpdatedMonthClose. The
                ' per-LOB path instead passes it to NextMonthClose, along with the user, the LR
                ' setting and the order-cancellation setting read earlier.
                If mblnAutoMonthClose = True Then
                    strCloseMonth = ""
                    ownsCm.UpdatedMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strCloseMonth)
                Else
                    ownsCm.NextMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gstrUserId, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strIsLRReqdMnthCls, gstrMnthClsOrderCancellation, strCloseMonth)
                End If
            Else
                ' After this message the handler does not return: the customer close, if enabled,
                ' still runs, and the application still shuts down.
                MsgBox("Fatal Error : Cannot perform the Month Closing operation.", vbCritical, "Message")
            End If
            ' Runs after whichever close path was taken, and passes strCloseMonth as it stands at
            ' this point; the automatic path set it to empty.
            If mblnAutoCustMonthClose = True Then
                ownsCm.UpdatedCustomerMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strCloseMonth)
            End If
            ownsCm = Nothing
            ownsMisc = Nothing

            ' After the cursor reset, Login.xml is deleted and End stops the process at once. End
            ' skips form closing events, so other open screens get no chance to react. If an
            ' exception occurs earlier, the Catch keeps the application running and Login.xml
            ' stays in place.
            Cursor = Cursors.Default
            'Shutting-Down the Application as already informed.
            System.IO.File.Delete(gstrFilePath_IbisParameter & "Login.xml")
            End
        Catch ex As Exception
            ' Any failure, including a parameter conversion error or an error from the business
            ' layer, is shown here and the application stays open. This handler does nothing to
            ' reverse work that completed before the failure.
            MsgBox(ex.Message, vbCritical, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub mnuBatchHold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBatchHold.Click

    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to product analysis.
    ''' </summary>
    Private Sub mnuProdAnal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProdAnal.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProductAnalysis

        Obj = New FrmProductAnalysis
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProdAnal"
        Obj.Text = "Product Analysis Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to the product master.
    ''' </summary>
    Private Sub mnuProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProduct.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProductMaster

        Obj = New FrmProductMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProduct"
        Obj.Text = "Product Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Opens batch prices; batch price editing below uses a different form, FrmRateEdit.
    ''' </summary>
    Private Sub mnuBatchPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchPrice.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBatchPrice

        Obj = New FrmBatchPrice
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBatchPrice"
        Obj.Text = "Batch Price"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to product mapping.
    ''' </summary>
    Private Sub mnuProductMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductMapping.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductMapping

        Obj = New frmProductMapping
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductMapping"
        Obj.Text = "Product Mapping Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Opens FrmRateEdit with its own menu item name, separate from the batch price entry above.
    ''' </summary>
    Private Sub mnuBatchPriceEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchPriceEdit.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmRateEdit

        Obj = New FrmRateEdit
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBatchPriceEdit"
        Obj.Text = "Edit Batch Price Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Same sequence for the CST tax master, written without the blank-line spacing of its
    ''' neighbours.
    ''' </summary>
    Private Sub mnuProductCST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductCST.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductCST
        Obj = New frmProductCST
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductCST"
        Obj.Text = "Product Tax Master(CST)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)

    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to the bank book.
    ''' </summary>
    Private Sub mnuBankBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBankBook.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBankBook

        Obj = New FrmBankBook
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBankBook"
        Obj.Text = "Bank Book Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to suppliers.
    ''' </summary>
    Private Sub mnuSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupplier.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmSupplier

        Obj = New frmSupplier
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSupplier"
        Obj.Text = "Supplier Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to sales tax forms.
    ''' </summary>
    Private Sub mnuSalesTaxForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesTaxForm.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmSalesTaxMaster

        Obj = New frmSalesTaxMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSalesTaxForm"
        Obj.Text = "Sales Tax Form Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to states.
    ''' </summary>
    Private Sub mnuState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuState.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmState

        Obj = New FrmState
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuState"
        Obj.Text = "States Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' FrmReasonMaster serves two menu entries, and FrmType selects between them: "REASON" here,
    ''' "RECEIV" in the receiver handler.
    ''' </summary>
    Private Sub mnuReasonMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReasonMaster.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmReasonMaster

        Obj = New FrmReasonMaster
        Obj.MdiParent = Me
        Obj.FrmType = "REASON"
        Obj.strMnuItem = "mnuReasonMaster"
        Obj.Text = "Reason Master"

        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' frmMkthHierarchy serves both hierarchies. The only data difference is gstrstrAttributeId,
    ''' "M" here and "D" for the sales hierarchy, besides the caption and menu name.
    ''' </summary>
    Private Sub mnuFieldHeirarchy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFieldHeirarchy.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmMkthHierarchy

        Obj = New frmMkthHierarchy
        Obj.MdiParent = Me
        Obj.gstrstrAttributeId = "M"
        Obj.Text = "Field Hierarchy"
        Obj.strMnuItem = "mnuFieldHeirarchy"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Sales hierarchy variant of frmMkthHierarchy, with attribute "D".
    ''' </summary>
    Private Sub mnuSalesHeirarchy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesHeirarchy.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmMkthHierarchy

        Obj = New frmMkthHierarchy
        Obj.MdiParent = Me
        Obj.gstrstrAttributeId = "D"
        Obj.Text = "Sales Hierarchy"
        Obj.strMnuItem = "mnuSalesHeirarchy"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Receiver variant of FrmReasonMaster. No caption is assigned here, so the form keeps whatever
    ''' Text it sets for itself.
    ''' </summary>
    Private Sub mnuReceiverMst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReceiverMst.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmReasonMaster

        Obj = New FrmReasonMaster
        Obj.MdiParent = Me
        Obj.FrmType = "RECEIV"
        Obj.strMnuItem = "mnuReceiverMst"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to product octroi.
    ''' </summary>
    Private Sub mnuProductOctroi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductOctroi.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductOctroi
        Obj = New frmProductOctroi
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductOctroi"
        Obj.Text = "Product Octroi Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Standard master-screen sequence, applied to the doctor master.
    ''' </summary>
    Private Sub mnuDoctor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoctor.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmDoctor
        Obj = New frmDoctor
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuDoctor"
        Obj.Text = "Doctor Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    Private Sub mnuTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Click

    End Sub
    Private Sub QueryBuilder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QueryBuilder.Click

        ' When the stored path equals this exact marker text, the parameter form opens instead of
        ' any program being launched. Unlike the other menu handlers, this handler never calls
        ' disableMenus.
        If mstrQueryBuilderExePath = "Parameter Not Found" Then
            ' No MdiParent is set, so the parameter form opens as a separate top-level window.
            Dim ofrm As New frmQueryParameter
            ofrm.Show()
            ' This moves TableLayoutPanel1 behind its sibling controls.
            Me.TableLayoutPanel1.SendToBack()
        Else
            ' Any other stored value is treated as the path of the program to start.
            ShowEXE(mstrQueryBuilderExePath)
        End If

    End Sub
    ''' <summary>
    ''' Checks that the program file exists, then starts it with the arguments from
    ''' BuildCommandLine. It records the result of Shell in mDblStatus and does not wait for the
    ''' program to finish.
    ''' </summary>
    Private Sub ShowEXE(ByVal pstrFileSpec As String)

        'Initialize
        mDblStatus = 0

        'Check for existence of Report Application
        If Dir(pstrFileSpec) = "" Then
            ' Dir returns an empty string when nothing matches the path. In that case the user is
            ' told, and mDblStatus keeps the 0 it was reset to, so a status of 0 means nothing was
            ' started.
            MsgBox("Report Application not found", MsgBoxStyle.Information, "Message")
            ' Leaving here skips the Shell call. With Wait False, Shell returns at once with the
            ' started process ID, which is stored in mDblStatus.
            Exit Sub
        End If

        'Run report application
        mDblStatus = Shell(pstrFileSpec & " " & BuildCommandLine(), AppWinStyle.NormalFocus, False, -1)

    End Sub
    ''' <summary>
    ''' The location check runs before any cursor change or form creation. When gStrLocCode is HDOF,
    ''' the form opens. Any other value, for example BR01, shows a critical message box and leaves
    ''' the sub, so no form is created and disableMenus is not called for that click.
    ''' </summary>
    Private Sub mnuBatchHoldLocwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchHoldLocwise.Click
        'Only HDOF has rights for Batch Hold
        If gStrLocCode <> "HDOF" Then
            MsgBox("You don't have rights to Hold the Batches.Please Contact HO", MsgBoxStyle.Critical, "Message")
            ' The cursor is reset on the denied path as well, so that click always leaves the
            ' default cursor.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Me.Cursor = Cursors.AppStarting
        Dim frmBtchHold As New FrmBatchHold
        frmBtchHold.MdiParent = Me
        frmBtchHold.strMnuItem = "mnuBatchHold"
        ' batchhold_type L is assigned before Show. The key is mnuBatchHold, the declared item's
        ' name, while the item handled here is mnuBatchHoldLocwise.
        frmBtchHold.batchhold_type = "L"
        frmBtchHold.Text = "Batch Hold"
        frmBtchHold.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' FrmDueDate needs only its menu key and keeps its designer caption, since no Text is set.
    ''' </summary>
    Private Sub mnuDueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDueDate.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmDueDate As FrmDueDate
        objFrmDueDate = New FrmDueDate
        With objFrmDueDate
            .MdiParent = Me
            .strMnuItem = "mnuDueDate"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The batch manufacture/expiry update form gets only its menu key and designer caption.
    ''' </summary>
    Private Sub mnuMfgExpDateUpdation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMfgExpDateUpdation.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmBatchMfgExpUpdate As FrmBatchMfgExpUpdate
        objFrmBatchMfgExpUpdate = New FrmBatchMfgExpUpdate
        With objFrmBatchMfgExpUpdate
            .MdiParent = Me
            .strMnuItem = "mnuMfgExpDateUpdation"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuStockOpBal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockOpBal.Click
        ' Stock opening balance is shown without a disableMenus call and without the cursor
        ' change.
        Dim frm As New FrmStockOpBal
        frm.MdiParent = Me
        frm.strMnuItem = "mnuStockOpBal"
        frm.Text = "Stock Opening balance"
        frm.Show()
    End Sub
    Private Sub mnuBatchHoldQtyWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchHoldQtyWise.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBatchHold
        frm.MdiParent = Me
        ' Both batch hold menus pass the same strMnuItem, mnuBatchHold. Only batchhold_type, Q
        ' here and G for global, tells the child which mode to run.
        frm.strMnuItem = "mnuBatchHold"
        frm.batchhold_type = "Q"
        frm.Text = "Batch Hold"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuBatchHoldGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchHoldGlobal.Click
        ' The location check runs before the cursor changes or any form is created. Any location
        ' code other than HDOF gets a critical message and no screen, while the quantity-wise
        ' handler has no such check.
        If gStrLocCode <> "HDOF" Then 'HD OFFICE
            MsgBox("Permission denied for location to Hold/Release complete Batch ...", MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBatchHold
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBatchHold"
        ' Type G opens FrmBatchHold in global mode for whole-batch hold and release.
        frm.batchhold_type = "G"
        frm.Text = "Batch Hold"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCMPackList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCMPackList.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmPackList
        frm.MdiParent = Me
        frm.TranType = "INV"
        frm.gstrSubTranType = "CM"
        frm.gstrDocType = "SOCM"
        frm.strMnuItem = "mnuCMPackList"
        frm.Text = "Packlist (Invoice-CashMemo)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Each click builds a new FrmPackList, so several can be open at once as MDI children; all
    ''' properties are set before Show so they are in place when the child's Load runs.
    ''' </summary>
    Private Sub mnuTrfPackList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrfPackList.Click
        ' The AppStarting cursor covers only the child's construction and first display and is
        ' reset right after Show.
        Me.Cursor = Cursors.AppStarting
        Dim TrfPackList As New FrmPackList
        TrfPackList.MdiParent = Me
        ' mnuTrfOrder_Click passes the same three type codes, so the stock transfer order and pack
        ' list screens open with identical values.
        TrfPackList.TranType = "STN"
        TrfPackList.gstrSubTranType = "ST"
        TrfPackList.gstrDocType = "SOST"
        ' strMnuItem is the name of the clicked item, the same item that is passed as sender to
        ' disableMenus below.
        TrfPackList.strMnuItem = "mnuTrfPackList"
        TrfPackList.Text = "Packlist (Stock Transfer)"
        TrfPackList.Show()
        Me.Cursor = Cursors.Default
        ' Runs only after the child is visible, with the clicked item and this window as
        ' arguments.
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Opens the invoice pack list; the variable name TrfPackList is reused from the stock transfer
    ''' handler.
    ''' </summary>
    Private Sub mnuSalePacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalePacklist.Click
        Me.Cursor = Cursors.AppStarting
        Dim TrfPackList As New FrmPackList
        TrfPackList.MdiParent = Me
        TrfPackList.TranType = "INV"
        TrfPackList.gstrSubTranType = "SI"
        TrfPackList.gstrDocType = "SOIN"
        TrfPackList.strMnuItem = "mnuSalePacklist"
        TrfPackList.Text = "Packlist (Invoice)"
        TrfPackList.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Non-saleable goods receipt sets transfer mode N, gblnLocalsap False and document type NGRN,
    ''' all before Show, so the purchase form has them when it loads.
    ''' </summary>
    Private Sub mnuNonSaleablePurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNonSaleablePurchase.Click
        Dim frmGRN As New FrmPurchase
        frmGRN.MdiParent = Me
        frmGRN.gstrTransferMode = "N"
        frmGRN.gblnLocalsap = False
        frmGRN.gDocType = "NGRN"
        frmGRN.strMnuItem = "mnuNonSaleablePurchase"
        frmGRN.Text = "Goods Reciept Note(NonSaleable Purchase)"
        frmGRN.Show()
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntryExpiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryExpiry.Click
        ' CheckApprovalRequiredForSam is asked with a plain key for each adjustment kind. On False
        ' the handler stops before any form exists and directs the user to the document screens
        ' instead.
        If CheckApprovalRequiredForSam("Expiry") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        ' The same FrmSam class serves every adjustment entry menu. Only the document type,
        ' adjustment type, optional reason code, menu name and title set here tell one instance
        ' from another.
        Dim frm As New FrmSam
        frm.MdiParent = Me
        ' No mstrSamReason is set for this kind, so the form keeps its own starting value for it.
        ' Batch transfer and stand alone entries below do the same.
        frm.mstrdoctype = "SAME"
        frm.mstrSamType = "E"
        ' Both approval flags are True on every handler guarded by the approval check. The
        ' return-to-replacement handler further down opens FrmSam with both set to False.
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        ' strMnuItem hands the child the name of the menu item that opened it.
        frm.strMnuItem = "mnuSamEntryExpiry"
        frm.Text = "Stock Adjustment Entry(Expiry)"
        frm.Show()
        ' disableMenus receives the clicked item as sender together with this window, and runs
        ' only after Show has returned.
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntryShortage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryShortage.Click
        If CheckApprovalRequiredForSam("Shortage") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMH"
        ' Shortage, excess, sample and breakage all use adjustment type A. They are told apart by
        ' document type and reason code: SAMH with A000002 here, SAMX with A000003 for excess,
        ' SAMS with A000001 for sample, SAMD with A000005 for breakage.
        frm.mstrSamReason = "A000002"
        frm.mstrSamType = "A"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryShortage"
        frm.Text = "Stock Adjustment Entry(Shortage)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntryExcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryExcess.Click
        If CheckApprovalRequiredForSam("Excess") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMX"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000003"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryExcess"
        frm.Text = "Stock Adjustment Entry(Excess)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntrySample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntrySample.Click
        If CheckApprovalRequiredForSam("Sample") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMS"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000001"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntrySample"
        frm.Text = "Stock Adjustment Entry(Sample)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntryBreakage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryBreakage.Click
        If CheckApprovalRequiredForSam("Breakage") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMD"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000005"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryBreakage"
        frm.Text = "Stock Adjustment Entry(Breakage)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSamEntryBatchTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryBatchTransfer.Click
        If CheckApprovalRequiredForSam("BatchTransfer") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMB"
        ' Batch transfer uses its own adjustment type B and no reason code.
        frm.mstrSamType = "B"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryBatchTransfer"
        frm.Text = "Stock Adjustment Entry(Batch Transfer)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuFrcEntrySA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFrcEntrySA.Click
        If CheckApprovalRequiredForSam("StandAloneFRC") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMF"
        ' Stand alone entry uses adjustment type F, document type SAMF and no reason code.
        frm.mstrSamType = "F"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuFrcEntrySA"
        frm.Text = "Stock Adjustment Entry(Stand Alone FRC)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuRGAFrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGAFrc.Click
        ' This FrmSam entry skips CheckApprovalRequiredForSam entirely. It sets both approval
        ' flags False, with document type SAMR and adjustment type G.
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMR"
        frm.mstrSamType = "G"
        frm.mblnApprovalEntry = False
        frm.mblnApprovalRequiredForSam = False
        frm.strMnuItem = "mnuRGAFrc"
        frm.Text = "Sales Return To Free Replacement"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuBatchTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentBatchTransfer.Click
        Dim frmForm = New FrmSam
        frmForm.MdiParent = Me
        ' mstrdoctype and mstrSamType together select the batch-transfer kind of stock adjustment.
        frmForm.mstrdoctype = "SAMB"
        frmForm.mstrSamType = "B"
        ' Whether approval is required is worked out each time the form opens, using the key
        ' passed here.
        frmForm.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("BatchTransfer")
        frmForm.strMnuItem = "mnuSamDocumentBatchTransfer"
        frmForm.Text = "Stock Adjustment Document(BatchTransfer)"
        frmForm.Show()

        disableMenus(sender, Me)

    End Sub
    Private Sub mnuSaFrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFRCDocumentSa.Click
        Dim frmForm = New FrmSam
        ' This is assigned before MdiParent, unlike the batch-transfer handler. The order does not
        ' matter as long as everything is set before Show.
        frmForm.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("StandAloneFRC")
        frmForm.MdiParent = Me
        frmForm.mstrdoctype = "SAMF"
        frmForm.mstrSamType = "F"
        frmForm.strMnuItem = "mnuFRCDocumentSa"
        frmForm.Text = "Stand Alone FRC"
        frmForm.Show()

        disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The three goods receipt handlers leave the cursor unchanged while the child loads, unlike
    ''' the order and pack list handlers.
    ''' </summary>
    Private Sub mnuPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPurchase.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "P" ' P Purchase, F factory, T Interdepot transfer
        ' gblnLocalsap is False for purchase and factory receipts and True only for the
        ' inter-depot receipt.
        GRNEntry.gblnLocalsap = False
        GRNEntry.gDocType = "PGRN"
        GRNEntry.strMnuItem = "mnuPurchase"
        GRNEntry.Text = "Goods Reciept Note(Purchase)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuInterDepot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInterDepot.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "T" ' P Purchase, F factory, T Interdepot transfer
        GRNEntry.gDocType = "TGRN"
        GRNEntry.gblnLocalsap = True
        GRNEntry.strMnuItem = "mnuInterDepot"
        GRNEntry.Text = "Goods Reciept Note(Inter Depot)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuFactory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "F" ' P Purchase, F factory, T Interdepot transfer
        GRNEntry.gblnLocalsap = False
        GRNEntry.gDocType = "FGRN"
        GRNEntry.strMnuItem = "mnuFactory"
        GRNEntry.Text = "Goods Reciept Note(Factory)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Each stock adjustment handler opens a new FrmSam; its approval flag is reread from
    ''' IbisParameters.xml on every click, while menu visibility was fixed once at load.
    ''' </summary>
    Private Sub mnuShortage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentShortage.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        ' Each adjustment kind passes its own document type, reason and type codes; keep these in
        ' step with the matching ApprovalRequiredForSam key.
        StockAdjustment.mstrdoctype = "SAMH"
        StockAdjustment.mstrSamReason = "A000002"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Shortage")
        StockAdjustment.strMnuItem = "mnuSamDocumentShortage"
        StockAdjustment.Text = "Stock Adjustment Document(Shortage)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuExcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentExcess.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMX"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000003"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Excess")
        StockAdjustment.strMnuItem = "mnuSamDocumentExcess"
        StockAdjustment.Text = "Stock Adjustment Document(Excess)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuBreakage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentBreakage.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMD"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000005"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Breakage")
        StockAdjustment.strMnuItem = "mnuSamDocumentBreakage"
        StockAdjustment.Text = "Stock Adjustment Document(Breakage)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentSample.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMS"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000001"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Sample")
        StockAdjustment.strMnuItem = "mnuSamDocumentSample"
        StockAdjustment.Text = "Stock Adjustment Document(Sample)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuExpiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentExpiry.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        ' Expiry is the only kind with type E and no mstrSamReason assigned, so FrmSam keeps
        ' whatever value that field already holds.
        StockAdjustment.mstrdoctype = "SAME"
        StockAdjustment.mstrSamType = "E"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Expiry")
        StockAdjustment.strMnuItem = "mnuSamDocumentExpiry"
        StockAdjustment.Text = "Stock Adjustment Document(Expiry)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Stock transfer order entry uses TranType INV, sub-type GS and document type SOIN.
    ''' mnuSTNGSOrderEntry_Click sets exactly the same values, including the key mnuSTNOrder, so
    ''' both menu items open an identically configured screen.
    ''' </summary>
    Private Sub mnuSTNOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "GS"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSTNOrder"
        frmEntry.Text = "Order Entry(New Stock Transfer Note)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Stockist and retailer order entry differ only by gstrSubTranType and caption: 02 is paired
    ''' with the stockist caption and 01 with the retailer caption. Both pass mnuSaleOrder as the
    ''' key.
    ''' </summary>
    Private Sub mnuOrderEntryForStockist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderEntryForStockist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "02"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSaleOrder"
        frmEntry.Text = "Order Entry For Stockist (Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuOrderEntryForRetailer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderEntryForRetailer.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "01"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSaleOrder"
        frmEntry.Text = "Order Entry For Retailor (Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' This sets the same values as the stockist handler above, sub-type 02 and key mnuSaleOrder,
    ''' with only the caption spelled differently.
    ''' </summary>
    Private Sub mnuOrderEntryForDistributor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "02"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSaleOrder"
        frmEntry.Text = "Order Entry For Stocktist (Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The values are identical to mnusi_Click: sub-type SI, document type SOIN and key
    ''' mnuSaleOrder.
    ''' </summary>
    Private Sub mnuOrderEntryForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "SI"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSaleOrder"
        frmEntry.Text = "Order Entry(Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' General invoice entry uses sub-type SI, while the packlist and process handlers that follow
    ''' pass IN. The entry screen and the later screens in this group therefore receive different
    ''' codes.
    ''' </summary>
    Private Sub mnusi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusi.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "SI"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSaleOrder"
        frmEntry.Text = "Order Entry(Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The values are identical to mnuSTNOrder_Click, including the key mnuSTNOrder and sub-type
    ''' GS.
    ''' </summary>
    Private Sub mnuSTNGSOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNGSOrderEntry.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "GS"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSTNOrder"
        frmEntry.Text = "Order Entry(New Stock Transfer Note)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Non-scheduled STN uses sub-type G1 across entry, packlist and process, where the other STN
    ''' handlers use GS. The entry key mnuSTNOrder stays the same for both kinds.
    ''' </summary>
    Private Sub mnuSTN01OrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTN01OrderEntry.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "G1"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuSTNOrder"
        frmEntry.Text = "Order Entry(Non-Scheduled Stock Transfer Note)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Non-saleable STN uses sub-type GN through entry, packlist and process, and each of the three
    ''' passes its own key instead of the shared ones.
    ''' </summary>
    Private Sub mnuNSOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNSOrderEntry.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New FrmOrderEntry
        frmEntry.MdiParent = Me
        frmEntry.TranType = "INV"
        frmEntry.gstrSubTranType = "GN"
        frmEntry.gstrDocType = "SOIN"
        frmEntry.strMnuItem = "mnuNSSaleOrder"
        frmEntry.Text = "Order Entry(Non Salebale STN)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuCMOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCMOrderEntry.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderEntry
        frm.MdiParent = Me
        frm.TranType = "INV"
        ' Order entry and pack list both use sub type CM and document type SOCM for cash memos.
        frm.gstrSubTranType = "CM"
        frm.gstrDocType = "SOCM"
        frm.strMnuItem = "mnuCMOrderEntry"
        frm.Text = "Order Entry(Invoice-CashMemo)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Same flow as the pack list handlers, with FrmOrderEntry as the child and the stock transfer
    ''' codes.
    ''' </summary>
    Private Sub mnuTrfOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrfOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "STN"
        OrderEntry.gstrSubTranType = "ST"
        OrderEntry.gstrDocType = "SOST"
        OrderEntry.strMnuItem = "mnuTrfOrder"
        OrderEntry.Text = "Order Entry(Stock Transfer)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Uses the invoice codes INV, SI and SOIN, which mnuSalePacklist_Click also passes to its pack
    ''' list screen.
    ''' </summary>
    Private Sub mnuSaleOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaleOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "INV"
        OrderEntry.gstrSubTranType = "SI"
        OrderEntry.gstrDocType = "SOIN"
        OrderEntry.strMnuItem = "mnuSaleOrder"
        OrderEntry.Text = "Order Entry(Invoice)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The bank receipts form is opened for RTGS/NEFT cheques. Three values configure it:
    ''' gstrBankRP "BR", gstrBC_PC_DD "C" and strChequeType "RTGS". The form then shows the caption
    ''' set here instead of its designer caption.
    ''' </summary>
    Private Sub mnuRTGSCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRTGSCheques.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmBankReceip As FrmBankReceipts
        objFrmBankReceip = New FrmBankReceipts
        With objFrmBankReceip
            .MdiParent = Me
            .gstrBankRP = "BR"
            .gstrBC_PC_DD = "C"
            .strMnuItem = "mnuRTGSCheques"
            .strChequeType = "RTGS"
            .Text = "Bank Reciepts(RTGS / NEFT Cheque)"
            .Show()

        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuConfirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfirmation.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRbc As FrmConfirmationLetter
        objFrmRbc = New FrmConfirmationLetter
        With objFrmRbc
            .MdiParent = Me
            .strMnuItem = "mnuConfirmation"
            .Text = "Confirmation Letter"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Bounce receipts use FrmReceipts, not FrmBankReceipts, with their own menu key and caption.
    ''' </summary>
    Private Sub mnuBounceReceipts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBounceReceipts.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRec As FrmReceipts
        objFrmRec = New FrmReceipts
        With objFrmRec
            .MdiParent = Me
            .strMnuItem = "mnuBounceReceipts"
            .Text = "Bounce Receipts"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuPayinSlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPayinSlip.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmGeneratePayinslipNo
        frm.MdiParent = Me
        frm.strMnuItem = "mnuPayinSlip"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuIntransitCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntransitCheques.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBankReceipts
        frm.MdiParent = Me
        frm.gstrBankRP = "BR"
        ' The same T code selects intransit cheques in FrmBankReceipts, with BR as the receipt
        ' side.
        frm.gstrBC_PC_DD = "T"
        frm.strMnuItem = "mnuIntransitCheques"
        frm.Text = "Bank Reciepts(Intransit Cheques)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuPostDated_Click(sender As Object, e As EventArgs) Handles mnuPostDated.Click
        ' The busy cursor covers form construction and Show, and it is reset before disableMenus
        ' runs.
        Cursor = Cursors.AppStarting
        Dim frmForm = New FrmBankReceipts
        ' MdiParent must be set before Show so the form opens as a child inside this window.
        frmForm.MdiParent = Me
        ' The four bank receipt handlers differ only in the gstrBC_PC_DD letter (P, B, C or D),
        ' strMnuItem and the caption. Because these values are assigned before Show, they are
        ' already set when the form's Load event runs.
        frmForm.gstrBankRP = "BR"
        frmForm.gstrBC_PC_DD = "P"
        frmForm.strMnuItem = "mnuPostDated"
        frmForm.Text = "Bank Reciepts(Post Dated Cheques)"
        frmForm.Show()
        Cursor = Cursors.Default
        ' disableMenus receives the clicked menu item as sender, after the child form is on
        ' screen.
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuBlankCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBlankCheques.Click
        Cursor = Cursors.AppStarting
        Dim frmForm = New FrmBankReceipts
        frmForm.MdiParent = Me
        frmForm.gstrBankRP = "BR"
        frmForm.gstrBC_PC_DD = "B"
        ' B selects the blank-cheque variant of the same bank receipt form.
        frmForm.strMnuItem = "mnuBlankCheques"
        frmForm.Text = "Bank Reciepts(Blank Cheque)"
        frmForm.Show()

        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuProperCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperCheques.Click
        Cursor = Cursors.AppStarting
        Dim frmForm = New FrmBankReceipts
        frmForm.MdiParent = Me
        frmForm.gstrBankRP = "BR"
        frmForm.gstrBC_PC_DD = "C"
        ' C selects the proper-cheque variant.
        frmForm.strMnuItem = "mnuProperCheques"
        frmForm.Text = "Bank Reciepts(Proper Cheque)"
        frmForm.Show()

        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDemandDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDemandDraft.Click
        Cursor = Cursors.AppStarting
        Dim frmForm = New FrmBankReceipts
        frmForm.MdiParent = Me
        frmForm.gstrBankRP = "BR"
        ' D selects the demand-draft variant.
        frmForm.gstrBC_PC_DD = "D"
        frmForm.strMnuItem = "mnuDemandDraft"
        frmForm.Text = "Bank Reciepts(Demand Draft)"
        frmForm.Show()

        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuSchemeEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSchemeEntry.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmSchemeMaster
        frm.MdiParent = Me
        frm.strMnuItem = "mnuSchemeEntry"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub MnuMultipleScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMultipleScheme.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmMultiSchemeMaster
        frm.MdiParent = Me
        frm.strMnuItem = "MnuMultipleScheme"
        frm.Text = "Multiple Scheme Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The product scheme menu opens frmBonusMaster; only the caption and menu name tie it to this
    ''' entry.
    ''' </summary>
    Private Sub mnuProductScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductScheme.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmBonusMaster

        Obj = New frmBonusMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductScheme"
        Obj.Text = "Product Scheme Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Every handler in this class follows the same order: set a busy cursor, create a new child
    ''' form, make this window its MdiParent, assign the menu key and caption, call Show, then
    ''' restore the cursor and call disableMenus with the clicked item. MdiParent must be set before
    ''' Show so the form opens inside this window rather than as a separate top-level window, and
    ''' Windows Forms throws if this form is not an MDI container.
    ''' </summary>
    Private Sub mnuAdvancePayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvancePayment.Click
        ' AppStarting is set before the constructor runs, so any loading work in the child's
        ' constructor shows a busy cursor. There is no Try block, so if the constructor or Show
        ' throws, the cursor stays AppStarting and disableMenus is never reached.
        Me.Cursor = Cursors.AppStarting
        ' A new instance is created on every click, and nothing here looks for a copy that is
        ' already open.
        Dim frmAdvPay As New FrmAdvancePayment
        frmAdvPay.MdiParent = Me
        ' The menu key is assigned before Show, so it is already set when the child's Load event
        ' runs during Show.
        frmAdvPay.strMnuItem = "mnuAdvancePayment"
        frmAdvPay.Text = "Advance Payment"
        frmAdvPay.Show()
        ' Show is modeless and returns without waiting for the child to close, so the busy cursor
        ' covers only construction and first display.
        Me.Cursor = Cursors.Default
        ' disableMenus receives the clicked MenuItem as sender together with this window, and it
        ' runs only after the child has been shown.
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The key passed here is mnuSalePacklist, the same key used by the invoice, stockist and
    ''' retailer packlist handlers, so only gstrSubTranType GS and the caption differ.
    ''' mnuSTNGSPacklist_Click sets identical values.
    ''' </summary>
    Private Sub mnuSTNPacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNPacklist.Click
        Me.Cursor = Cursors.AppStarting
        ' The packlist form takes document type ININ, where order entry uses SOIN, and it receives
        ' its key through mstrMnuItem rather than strMnuItem.
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "GS"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (STN)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Packlist sub-types repeat the entry codes, 02 here and 01 in the retailer handler below, so
    ''' a stockist order and its packlist are given the same code.
    ''' </summary>
    Private Sub mnuSalesStockistPacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesStockistPacklist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "02"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (Stockist Invoice)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuSalesRetailorPacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesRetailorPacklist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "01"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (Retailor Invoice)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The sub-type here is IN, not the SI passed by mnusi_Click.
    ''' </summary>
    Private Sub mnupl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupl.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "IN"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (Invoice)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The values are identical to mnuSTNPacklist_Click.
    ''' </summary>
    Private Sub mnuSTNGSPacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNGSPacklist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "GS"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (STN)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' G1 matches the non-scheduled entry handler above, and the key is the shared mnuSalePacklist.
    ''' </summary>
    Private Sub mnuSTN01Packlist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTN01Packlist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "G1"
        frm.mstrMnuItem = "mnuSalePacklist"
        frm.Text = "Packlist (Non-Scheduled STN)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Unlike the invoice and STN packlists, this handler passes its own item name as the key, with
    ''' sub-type NT.
    ''' </summary>
    Private Sub mnuNoTaxSalesPacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNoTaxSalesPacklist.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "NT"
        frm.mstrMnuItem = "mnuNoTaxSalesPacklist"
        frm.Text = "Packlist (No Tax Invoice)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuIncentive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIncentive.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmIncent As New FrmIncentive
        frmIncent.MdiParent = Me
        frmIncent.strMnuItem = "mnuIncentive"
        frmIncent.Text = "Incentive"
        frmIncent.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuNSPackList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNSPackList.Click
        Me.Cursor = Cursors.AppStarting
        Dim frm As New frmPacklistNew
        frm.MdiParent = Me
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = "GN"
        frm.mstrMnuItem = "mnuNSPacklist"
        frm.Text = "Packlist (Non Saleable STN)"
        frm.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Most handlers below follow one pattern: set the wait cursor, create a new child form and
    ''' make this window its MDI parent. They then pass a menu-item key and any mode flags, show the
    ''' form, restore the cursor and call disableMenus with the clicked item. A new instance is
    ''' created per click, so repeated clicks open separate windows. Here FrmRGA opens in request
    ''' mode with its own caption.
    ''' </summary>
    Private Sub mnuRgaRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRgaRequest.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRGA As FrmRGA
        objFrmRGA = New FrmRGA
        With objFrmRGA
            .MdiParent = Me
            ' Properties are assigned before Show, because Show raises the form's Load event.
            ' Values set only after Show would not yet be there while Load runs.
            .strMnuItem = "mnuRgaRequest"
            .Text = "Sales Returns Request"
            .blnRGARequest = True
            .Show()
        End With
        Me.Cursor = Cursors.Default
        ' disableMenus is called after the form is shown. It receives the clicked menu item as
        ' sender, together with this window.
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The shared packing-list form is opened for invoices. The document type "ININ" and the
    ''' sub-transaction type "IN" select what it handles. The menu key passed is "mnuSalePacklist",
    ''' not the clicked item's own name, so the form sees that key.
    ''' </summary>
    Private Sub mnuPackListInvNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackListInvNew.Click
        Me.Cursor = Cursors.AppStarting
        Dim objfpack As frmPacklistNew
        objfpack = New frmPacklistNew

        With objfpack
            .MdiParent = Me
            .mstrDocType = "ININ"
            .gstrSubTranType = "IN"
            .mstrMnuItem = "mnuSalePacklist"
            .Text = "Packlist (Invoice)"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The commission master screen is captioned "BDSS Master". The order and payment commission
    ''' handlers below use the same "BDSS" wording.
    ''' </summary>
    Private Sub mnuCommissionMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommissionMaster.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmComm As FrmCommisionMaster
        objFrmComm = New FrmCommisionMaster
        objFrmComm = New FrmCommisionMaster
        With objFrmComm
            .MdiParent = Me
            .strMnuItem = "mnuCommissionMaster"
            .Text = "BDSS Master"
            .Show()
        End With

        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Order commission is a separate form class from the master screen and gets its own menu key.
    ''' </summary>
    Private Sub mnuOrderCommission_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderCommission.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmComm As frmOrderCommission
        objFrmComm = New frmOrderCommission
        With objFrmComm
            .MdiParent = Me
            .strMnuItem = "mnuOrderCommission"
            .Text = "Order BDSS"
            .Show()
        End With

        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCommissionPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommissionPay.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmComm As FrmCommissionPayment
        objFrmComm = New FrmCommissionPayment
        With objFrmComm
            .MdiParent = Me
            .strMnuItem = "mnuCommissionPay"
            .Text = "BDSS Payment"
            .Show()
        End With

        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)


    End Sub
    Private Sub mnuIssueToScrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueToScrap.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "I"
        frm.strMnuItem = "mnuIssueToScrap"
        frm.Text = "Issue To Scrap"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuIssueToLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueToLocation.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "L"
        frm.strMnuItem = "mnuIssueToLocation"
        frm.Text = "Nonsalable Stock Transfer"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuIssueReceived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueReceived.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "R"
        frm.strMnuItem = "mnuIssueReceived"
        frm.Text = "Nonsalable Stock Receipts"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDivisionTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDivisionTransfer.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmDivisionTransfer
        frm.MdiParent = Me
        frm.strMnuItem = "mnuDivisionTransfer"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuNonSaleableSTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNonSaleableSTN.Click
        Dim frm As New FrmNonSaleableSTN
        frm.MdiParent = Me
        ' FrmNonSaleableSTN uses L for transfer and R for receipt, the same letters
        ' frmIssueToScrap receives from its own menus.
        frm.TranType = "L"
        frm.strMnuItem = "mnuNonSaleableSTN"
        frm.Text = "Nonsalable Stock Transfer"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuNonSaleableGRN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNonSaleableGRN.Click
        Dim frm As New FrmNonSaleableSTN
        frm.MdiParent = Me
        frm.TranType = "R"
        frm.strMnuItem = "mnuNonSaleableGRN"
        frm.Text = "Nonsalable Stock Receipt"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Unlike the order and pack list screens, no type codes are passed; blnRGARequest False is the
    ''' only mode flag set on FrmRGA.
    ''' </summary>
    Private Sub mnuRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGA.Click
        Me.Cursor = Cursors.AppStarting
        Dim SalReturn As New FrmRGA
        SalReturn.MdiParent = Me
        SalReturn.strMnuItem = "mnuRGA"
        SalReturn.Text = "Sales Returns"
        SalReturn.blnRGARequest = False
        SalReturn.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuBatchImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchImport.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmBtchImport As New FrmBatchImport
        frmBtchImport.MdiParent = Me
        frmBtchImport.strMnuItem = "mnuBatchImport"
        frmBtchImport.Text = "Batch Import"
        frmBtchImport.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Opens FrmProdInfo under the product tax caption and menu name.
    ''' </summary>
    Private Sub mnuProductTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductTax.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProdInfo

        Obj = New FrmProdInfo
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductTax"
        Obj.Text = "Product Tax Details Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Special prices open frmRateInsti with the standard sequence.
    ''' </summary>
    Private Sub mnuSpecialPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpecialPrice.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmRateInsti

        Obj = New frmRateInsti
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSpecialPrice"
        Obj.Text = "Special Price Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Order process is given no document type, only TranType INV and a sub-type. The key
    ''' mnuOrderProcessINV is shared by the STN, invoice, stockist and retailer process handlers.
    ''' The no-tax, retail and non-saleable process handlers pass their own item names instead.
    ''' </summary>
    Private Sub mnuSTNOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNOrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "GS"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(STN)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Process sub-types 02 and 01 match the stockist and retailer entry and packlist handlers, so
    ''' all three screens for one customer group receive the same code.
    ''' </summary>
    Private Sub mnuOrderProcessStockistInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessStockistInv.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "02"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(Stockist Invoice)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuOrderProcessRetailorInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessRetailorInv.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "01"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(Retailor Invoice)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' This matches mnupl_Click with sub-type IN, under the shared process key mnuOrderProcessINV.
    ''' </summary>
    Private Sub mnuIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIN.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "IN"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(Invoice)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The values are identical to mnuSTNOrderProcess_Click.
    ''' </summary>
    Private Sub mnuSTNGSOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTNGSOrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "GS"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(STN)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuSTN01OrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTN01OrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "G1"
        frmProcess.strMnuItem = "mnuOrderProcessINV"
        frmProcess.Text = "Order Process(Non-Scheduled STN)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuNoTaxSalesOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNoTaxSalesOrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "NT"
        frmProcess.strMnuItem = "mnuNoTaxSalesOrderProcess"
        frmProcess.Text = "Order Process (No Tax Invoice)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuRetailOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRetailOrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "RT"
        frmProcess.strMnuItem = "mnuRetailOrderProcess"
        frmProcess.Text = "Order Process (Retail Invoice)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuNSOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNSOrderProcess.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmProcess As New FrmOrderProcess
        frmProcess.MdiParent = Me
        frmProcess.TranType = "INV"
        frmProcess.gstrSubTranType = "GN"
        frmProcess.strMnuItem = "mnuNSOrderProcess"
        frmProcess.Text = "Order Process (Non Saleable STN)"
        frmProcess.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuCMOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCMOrderProcess.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderProcess
        frm.MdiParent = Me
        frm.TranType = "INV"
        ' Order process uses sub type IC and sets no document type, unlike the other two cash memo
        ' screens.
        frm.gstrSubTranType = "IC"
        frm.strMnuItem = "mnuCMOrderProcess"
        frm.Text = "Order Process(Invoice-CashMemo)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Stock transfer and invoice processing share FrmOrderProcess. TranType ("STN" or "INV") and
    ''' gstrSubTranType ("ST" or "IN") are set before Show, so the form has them when it loads.
    ''' </summary>
    Private Sub mnuOrderProcessSTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessSTN.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderProcess

        Obj = New FrmOrderProcess
        Obj.MdiParent = Me
        Obj.TranType = "STN"
        Obj.gstrSubTranType = "ST"
        Obj.strMnuItem = "mnuOrderProcessSTN"
        Obj.Text = "Order Process(Stock Transfer)"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Same form as the stock transfer handler, given the invoice pair "INV" and "IN".
    ''' </summary>
    Private Sub mnuOrderProcessINV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessINV.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderProcess

        Obj = New FrmOrderProcess
        Obj.MdiParent = Me
        Obj.TranType = "INV"
        Obj.gstrSubTranType = "IN"
        Obj.strMnuItem = "mnuOrderProcessINV"
        Obj.Text = "Order Process(Invoice)"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Job work service invoice reuses the credit and debit note form with the D-prefixed reason
    ''' code D000099, gblnJobWorkInvoice True and sub-type JI. Unlike the miscellaneous handlers, it
    ''' does not assign gblnCN, so that flag keeps whatever value the form gives it.
    ''' </summary>
    Private Sub mnuJobWorkServiceInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJobWorkServiceInvoice.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000099"

        frmDN.gblnJobWorkInvoice = True

        frmDN.gstrSubTranType = "JI"
        frmDN.strMnuItem = "mnuJobWorkServiceInvoice"
        frmDN.Text = "Debit Note(Job Work Service Invoice)"
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The four miscellaneous handlers pair the reason code with gblnCN: C000001 goes with True for
    ''' credit notes and D000001 with False for debit notes. Sub-type GS is used for direct notes
    ''' and GA for requests, and only the GA handlers also set gblnCNDNRequest True.
    ''' </summary>
    Private Sub mnuTaxCNMiscellaneous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxCNMiscellaneous.Click
        Dim frmCN As New FrmCNDN
        frmCN.MdiParent = Me
        frmCN.gstrCDReasonType = "C000001"
        frmCN.gblnCN = True

        frmCN.gstrSubTranType = "GS"
        frmCN.strMnuItem = "mnuTaxCNMiscellaneous"
        frmCN.Text = "Credit Note(Miscelleanous With Tax)"
        frmCN.Show()
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuTaxDNMiscellaneousD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxDNMiscellaneousD.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000001"
        frmDN.gblnCN = False

        frmDN.gstrSubTranType = "GS"
        frmDN.strMnuItem = "mnuTaxDNMiscellaneousD"
        frmDN.Text = "Debit Note(Miscelleanous With Tax)"
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' This uses the same reason code and flag as the direct credit note above, with sub-type GA
    ''' and the request flag.
    ''' </summary>
    Private Sub mnuTaxMiscCNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxMiscCNRequest.Click
        Dim frmCN As New FrmCNDN
        frmCN.MdiParent = Me
        frmCN.gstrCDReasonType = "C000001"
        frmCN.gblnCN = True

        frmCN.gstrSubTranType = "GA"
        frmCN.strMnuItem = "mnuTaxMiscCNRequest"
        frmCN.Text = "Credit Note(Miscelleanous Request With Tax)"
        frmCN.gblnCNDNRequest = True
        frmCN.Show()
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' This is the debit counterpart of the request above: D000001, gblnCN False, sub-type GA and
    ''' gblnCNDNRequest True.
    ''' </summary>
    Private Sub mnuTaxMiscDNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxMiscDNRequest.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000001"
        frmDN.gblnCN = False

        frmDN.gstrSubTranType = "GA"
        frmDN.strMnuItem = "mnuTaxMiscDNRequest"
        frmDN.Text = "Debit Note(Miscelleanous Request With Tax)"
        frmDN.gblnCNDNRequest = True
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Claim settlement uses its own form, with document type DBNT and sub-type CS. Like the credit
    ''' and debit note handlers, it changes no cursor.
    ''' </summary>
    Private Sub mnuDNClaimSettlement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNClaimSettlement.Click
        Dim frmClmStld As New FrmClaimSettlement
        frmClmStld.MdiParent = Me
        frmClmStld.mstrDocType = "DBNT"
        frmClmStld.gstrSubTranType = "CS"
        frmClmStld.strMnuItem = "mnuDNClaimSettlement"
        frmClmStld.Text = "Debit Note(Claim Settlement)"
        frmClmStld.Show()
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The approval matrix and document approval screens are separate form classes, each opened
    ''' with just its menu key.
    ''' </summary>
    Private Sub mnuApprovalMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApprovalMatrix.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmApprovalMatrix As FrmApprovalMatrix
        objFrmApprovalMatrix = New FrmApprovalMatrix
        With objFrmApprovalMatrix
            .MdiParent = Me
            .strMnuItem = "mnuApprovalMatrix"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDocApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocApproval.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmApproval As FrmApproval
        objFrmApproval = New FrmApproval
        With objFrmApproval
            .MdiParent = Me
            .strMnuItem = "mnuDocApproval"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCNDNApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNDNApproval.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderApproval
        frm.MdiParent = Me
        ' FrmOrderApproval takes its document family from mstrDocType, here CNDN, covering both
        ' credit and debit notes.
        frm.mstrDocType = "CNDN"
        frm.strMnuItem = "mnuCNDNApproval"
        frm.Text = "Approval(Credit/Debit Note)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscCNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscCNRequest.Click
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' The request variant also sets sub type CA and gblnCNDNRequest True.
        frm.gstrCDReasonType = "C000001"
        frm.gblnCN = True
        frm.gstrSubTranType = "CA"
        frm.strMnuItem = "mnuMiscCNRequest"
        frm.Text = "Credit Note(Miscelleanous Request With No Tax)"
        frm.gblnCNDNRequest = True
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscCNDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' Same form and reason code as the request handler above. gstrSubTranType and
        ' gblnCNDNRequest are not set, so FrmCNDN keeps its own starting values for them.
        frm.gstrCDReasonType = "C000001"
        frm.gblnCN = True
        ' The menu name passed is mnuCNMiscellaneous, not the name of this handler.
        frm.strMnuItem = "mnuCNMiscellaneous"
        frm.Text = "Credit Note(Miscelleanous)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscDNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscDNRequest.Click
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' gblnCN False puts FrmCNDN on the debit side. Sub type DA mirrors CA on the credit
        ' request.
        frm.gstrCDReasonType = "D000001"
        frm.gblnCN = False
        frm.gstrSubTranType = "DA"
        frm.strMnuItem = "mnuMiscDNRequest"
        frm.Text = "Debit Note(Miscelleanous Request With No Tax)"
        frm.gblnCNDNRequest = True
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscDNDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        frm.gstrCDReasonType = "D000001"
        frm.gblnCN = False
        ' The debit document variant passes mnuDNMiscellaneousD as its menu name and, like the
        ' credit one, leaves the request fields unset.
        frm.strMnuItem = "mnuDNMiscellaneousD"
        frm.Text = "Debit Note(Miscelleanous)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' FrmOrderApproval handles both approval screens, and mstrDocType selects between them: "SOIN"
    ''' for sales orders here, "RGAN" in the sales return handler.
    ''' </summary>
    Private Sub MnuOrderApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOrderApp.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderApproval
        Obj = New FrmOrderApproval
        Obj.MdiParent = Me
        Obj.mstrDocType = "SOIN"
        Obj.strMnuItem = "MnuOrderApp"
        Obj.Text = "Approval (Sales Order)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    ''' <summary>
    ''' Sales return variant of the approval screen, with document type "RGAN".
    ''' </summary>
    Private Sub mnuRgaApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRgaApproval.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderApproval
        Obj = New FrmOrderApproval
        Obj.MdiParent = Me
        Obj.mstrDocType = "RGAN"
        Obj.strMnuItem = "mnuRgaApproval"
        Obj.Text = "Approval(Sales Return)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub
    Private Sub mnuMiscellaneousD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNMiscellaneousD.Click

        Dim frmCreditDebitNotes = New FrmCNDN
        frmCreditDebitNotes.MdiParent = Me
        ' D000001 with gblnCN False and sub type DN makes this the debit-side counterpart of the
        ' miscellaneous credit note.
        frmCreditDebitNotes.gstrCDReasonType = "D000001"
        frmCreditDebitNotes.gblnCN = False
        frmCreditDebitNotes.gstrSubTranType = "DN"
        frmCreditDebitNotes.strMnuItem = "mnuDNMiscellaneousD"
        frmCreditDebitNotes.Text = "Debit Note(Miscelleanous With No Tax)"
        frmCreditDebitNotes.Show()

        disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The journal voucher form gets only its menu key and keeps its designer caption.
    ''' </summary>
    Private Sub mnuRAJV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRAJV.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmAcc As FrmRAJournalVoucher
        objFrmAcc = New FrmRAJournalVoucher
        With objFrmAcc
            .MdiParent = Me
            .strMnuItem = "mnuRAJV"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The finished-goods entry and approval handlers never set the wait cursor. They only reset it
    ''' to the default after showing the form.
    ''' </summary>
    Private Sub menuFGoodsEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFGoodsEntry.Click
        Dim objFrmEntry As FrmEntryFinishedGoods
        objFrmEntry = New FrmEntryFinishedGoods
        With objFrmEntry

            .MdiParent = Me
            .strMnuItem = "menuFGoodsEntry"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)

    End Sub
    ''' <summary>
    ''' The approval screen is a separate class from the entry screen, and its menu key
    ''' "mnuFGoodsApproval" matches the handled item.
    ''' </summary>
    Private Sub menuFGoodsApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFGoodsApproval.Click
        Dim objFrmApproval As FrmFinishedGoodsApproval
        objFrmApproval = New FrmFinishedGoodsApproval
        With objFrmApproval

            .MdiParent = Me
            .strMnuItem = "mnuFGoodsApproval"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' FrmFForm handles both F and C forms. strFormType ("F_Form" or "C_Form") picks which one, and
    ''' the caption and menu key are set to match.
    ''' </summary>
    Private Sub menuFForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFForm.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmF As FrmFForm
        objFrmF = New FrmFForm
        With objFrmF
            .MdiParent = Me
            .strMnuItem = "menuFForm"
            .Text = "F Form"
            .strFormType = "F_Form"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCForm.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmF As FrmFForm
        objFrmF = New FrmFForm
        With objFrmF
            .MdiParent = Me
            .strMnuItem = "mnuCForm"
            .Text = "C Form"
            .strFormType = "C_Form"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDispatchConfirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDispatchConfirmation.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRBC As FrmDispatchConfirmation
        objFrmRBC = New FrmDispatchConfirmation
        With objFrmRBC
            .MdiParent = Me
            .strMnuItem = "mnuDispatchConfirmation"
            .Text = "Dispatch Confirmation"
            .Show()
        End With

        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuLRUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLRUpdate.Click
        If gStrLocCode <> "HDOF" And gstrUserId = "Administrator" Then
            MsgBox("You don't have rights to update LR,Please Contact HO", MsgBoxStyle.Critical, "MessageBox")
        Else
            Me.Cursor = Cursors.AppStarting
            Dim FrmObj As frmUpdateLR
            FrmObj = New frmUpdateLR
            With FrmObj
                .MdiParent = Me
                .strMnuItem = "mnuLRUpdate"
                .Text = "LR Update"
                .Show()
            End With
            Me.Cursor = Cursors.Default
            disableMenus(sender, Me)
        End If
    End Sub
    Private Sub mnuBankReco_Click_(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBankReco.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmBankReco
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBankReco"
        frm.Text = "Bank Reco"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuBPProperCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBPProperCheques.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBankPayments
        ' Payment mode is fixed by two codes, BP with C. The intransit receipts handler below uses
        ' BR with T on FrmBankReceipts.
        frm.gstrBankRP = "BP"
        frm.gstrBC_PC_DD = "C"
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBPProperCheques"
        frm.Text = "Bank Payments"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuJV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJV.Click
        Cursor = Cursors.AppStarting
        ' The journal entry screen keeps its own title, since no Text is set here. The pay-in
        ' slip, post-dated cheque and deposit screens below do the same.
        Dim frm As New FrmJournalEntry
        frm.MdiParent = Me
        frm.strMnuItem = "mnuJV"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMatching_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMatching.Click
        ' Matching receives only the menu item name and a caption, with no document type or reason
        ' code.
        Dim frmForm = New FrmMatching
        frmForm.MdiParent = Me
        frmForm.strMnuItem = "mnuMatching"
        frmForm.Text = "Matching"
        frmForm.Show()
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Retail invoice opens FrmQuickInvoice with the key mnuQuickSales rather than this handler's
    ''' own item name. The retail process handler below uses sub-type RT.
    ''' </summary>
    Private Sub mnuRetailInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRetailInvoice.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmQuickInv As New FrmQuickInvoice
        frmQuickInv.MdiParent = Me
        frmQuickInv.strMnuItem = "mnuQuickSales"
        frmQuickInv.Text = "RetailSales Invoice"
        frmQuickInv.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    Private Sub mnuQuickSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuickSales.Click
        Cursor = Cursors.AppStarting
        ' FrmQuickInvoice gets only a menu name and title; nothing else is configured before Show.
        Dim frm As New FrmQuickInvoice
        frm.MdiParent = Me
        frm.strMnuItem = "mnuQuickSales"
        frm.Text = "RetailSales Invoice"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The OS-VAT screen is given only a key and caption before Show.
    ''' </summary>
    Private Sub mnuOSVAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOSVAT.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmOSVatHeld As New FrmOSVat
        frmOSVatHeld.MdiParent = Me
        frmOSVatHeld.strMnuItem = "mnuOSVAT"
        frmOSVatHeld.Text = "OS-VAT with Held"
        frmOSVatHeld.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The purchase return request opens FrmPurchaseReturn with gblnPurchaseRequest = True and
    ''' passes the key "MnuPurchaseReturnNew". It neither changes the cursor nor calls disableMenus.
    ''' </summary>
    Private Sub MnuPurchaseReturnRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchaseReturnRequest.Click
        Dim FrmObj As New FrmPurchaseReturn
        With FrmObj
            .MdiParent = Me
            .strMnuItem = "MnuPurchaseReturnNew"

            .Text = "Purchase Returns Request"
            .gblnPurchaseRequest = True
            .Show()
        End With
    End Sub
    Private Sub MnuPurchaseReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchaseReturn.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmPurchaseReturn
        frm.MdiParent = Me
        frm.strMnuItem = "MnuPurchaseReturn"
        frm.Text = "Purchase Returns"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' frmRgaNew covers both actual sales returns and return requests. Here mblnRgaRequest is
    ''' False; the request handler below sets it to True and passes its own menu key and caption.
    ''' </summary>
    Private Sub mnuRGANew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGANew.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRGA As frmRgaNew
        objFrmRGA = New frmRgaNew
        With objFrmRGA
            .MdiParent = Me
            .mstrMnuItem = "mnuRGA"
            .Text = "Sales Returns"
            .mblnRgaRequest = False
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuRGARequestNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGARequestNew.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmRGA As frmRgaNew
        objFrmRGA = New frmRgaNew
        With objFrmRGA
            .MdiParent = Me
            .mstrMnuItem = "mnuRGARequestNew"
            .Text = "Sales Returns Request"
            .mblnRgaRequest = True
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub MnuFrcLrUpdation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFrcLrUpdation.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmFRCLrUpdate
        frm.MdiParent = Me
        frm.strMnuItem = "MnuFrcLrUpdation"
        frm.Text = "Order Process (FRC)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' No-tax entry uses frmOrderEntryNew, which receives document type and sub-type through
    ''' mstrDocType and mstrDocSubType and has no TranType assigned. Sub-type NT is repeated by the
    ''' no-tax packlist and process handlers below.
    ''' </summary>
    Private Sub mnuNoTaxSalesOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNoTaxSalesOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New frmOrderEntryNew
        frmEntry.MdiParent = Me
        frmEntry.mstrDocType = "SOIN"
        frmEntry.mstrDocSubType = "NT"
        frmEntry.mstrMnuItem = "mnuNoTaxSalesOrder"
        frmEntry.Text = "Order Entry (No Tax Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' frmOrderEntryNew serves both invoice orders and stock-transfer orders. The type/subtype pair
    ''' ("SOIN"/"SI" here, "SOST"/"ST" in the stock-transfer handler), the menu key and the caption
    ''' are all that tell them apart.
    ''' </summary>
    Private Sub mnuInvOrdEntryNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvOrdEntryNew.Click
        Me.Cursor = Cursors.AppStarting
        Dim objfOrder As frmOrderEntryNew
        objfOrder = New frmOrderEntryNew
        With objfOrder
            .MdiParent = Me
            .mstrDocType = "SOIN"
            .mstrDocSubType = "SI"
            .mstrMnuItem = "mnuSaleOrder"
            .Text = "Order Entry(Invoice)"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Stock-transfer order entry uses the same form class as invoice order entry, with a different
    ''' document type pair, menu key and caption.
    ''' </summary>
    Private Sub mnuStnOrdEntryNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStnOrdEntryNew.Click
        Me.Cursor = Cursors.AppStarting
        Dim objfOrder As frmOrderEntryNew
        objfOrder = New frmOrderEntryNew
        With objfOrder
            .MdiParent = Me
            .mstrDocType = "SOST"
            .mstrDocSubType = "ST"
            .mstrMnuItem = "mnuTrfOrder"
            .Text = "Order Entry(Stock Transfer)"
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub mnuOpenNClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenNClose.Click
        Me.Cursor = Cursors.AppStarting
        Dim objfOrder As frmOrderOpenClose
        objfOrder = New frmOrderOpenClose
        With objfOrder
            .MdiParent = Me
            .strMnuItem = "mnuOpenNClose"
            .Text = "Order Open/Close"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuIntransitImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntransitImport.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmIntransit As New FrmIntransitImport
        frmIntransit.MdiParent = Me
        frmIntransit.strMnuItem = "mnuIntransitImport"
        frmIntransit.Text = "Intransit Data Import"
        frmIntransit.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Here the form is created in its declaration with As New, which has the same effect as the
    ''' separate New used in the other handlers.
    ''' </summary>
    Private Sub mnuPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPayment.Click
        Me.Cursor = Cursors.AppStarting
        Dim objFrmPay As New FrmPayment
        With objFrmPay
            .MdiParent = Me
            .strMnuItem = "mnuPayment"
            .Text = "Payment"
            .Show()
        End With
        Me.Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.AppStarting
        Dim frm As New FrmRetailOrderEntry
        frm.MdiParent = Me
        ' This opens the same retail order form as mnuRetailSales, but passes mnuRetailSaleOrder
        ' as its menu name and makes no disableMenus call.
        frm.strMnuItem = "mnuRetailSaleOrder"
        frm.Text = "(Sales)"
        frm.Show()
        Cursor = Cursors.Default
    End Sub
    Private Sub mnuRetailSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRetailSales.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmRetailOrderEntry
        frm.MdiParent = Me
        ' Both retail handlers title the form (Sales). Only the menu name and the disableMenus
        ' call differ.
        frm.strMnuItem = "mnuRetailSales"
        frm.Text = "(Sales)"
        frm.Show()
        disableMenus(sender, Me)
        Cursor = Cursors.Default
    End Sub
End Class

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
        gblnApprovalForMiscCRNote = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscCRNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gblnApprovalForMiscDBNote = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnApprovalForMiscDBNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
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
        ' The folder is cut at the first "bin" in the executable path: for C:\App\bin\Debug\x.exe,
        ' InStr gives 8 and Mid keeps 10 characters, C:\App\bin.
        appPath = Application.ExecutablePath
        gstrstartuplogo = "MainCompanyLogo.bmp"
        gstrstartuplogoback = "Resources\companylogo.jpg"
        Dim n As Integer
        Dim bitmap1 As Bitmap
        ' InStr is 1-based, ignores case under vbTextCompare and returns 0 when "bin" is absent,
        ' in which case Mid keeps only the first two characters, such as C:.
        n = InStr(appPath, "bin", vbTextCompare)
        appPath = Mid(appPath, 1, n + 2)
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
                    ' all cells, measured with the row height held fixed.
                    For intColIndex = 0 To dgrdDashBoard1.Columns.Count - 1
                        If dgrdDashBoard1.Columns(intColIndex).Visible = True Then
                            dgrdDashBoard1.Columns(intColIndex).Width = dgrdDashBoard1.Columns(intColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard2") Is Nothing Then
                    dgrdDashBoard2.DataSource = dsDashBoard.Tables("DashBoard2")
                    lblDashBoard2.Text = dsDashBoard.Tables(0).Rows(1).Item("CAPTION")
                    lblDashBoard2.Visible = True
                    For intBaseColIndex = 0 To dgrdDashBoard2.Columns.Count - 1
                        If dgrdDashBoard2.Columns(intBaseColIndex).Visible = True Then
                            dgrdDashBoard2.Columns(intBaseColIndex).Width = dgrdDashBoard2.Columns(intBaseColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard3") Is Nothing Then
                    dgrdDashBoard3.DataSource = dsDashBoard.Tables("DashBoard3")
                    lblDashBoard3.Text = dsDashBoard.Tables(0).Rows(2).Item("CAPTION")
                    lblDashBoard3.Visible = True
                    For intStkOrderColIndex = 0 To dgrdDashBoard3.Columns.Count - 1
                        If dgrdDashBoard3.Columns(intStkOrderColIndex).Visible = True Then
                            dgrdDashBoard3.Columns(intStkOrderColIndex).Width = dgrdDashBoard3.Columns(intStkOrderColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard4") Is Nothing Then
                    dgrdDashBoard4.DataSource = dsDashBoard.Tables("DashBoard4")
                    lblDashBoard4.Text = dsDashBoard.Tables(0).Rows(3).Item("CAPTION")
                    lblDashBoard4.Visible = True
                    For intPurOrderColIndex = 0 To dgrdDashBoard4.Columns.Count - 1
                        If dgrdDashBoard4.Columns(intPurOrderColIndex).Visible = True Then
                            dgrdDashBoard4.Columns(intPurOrderColIndex).Width = dgrdDashBoard4.Columns(intPurOrderColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard5") Is Nothing Then
                    dgrdDashBoard5.DataSource = dsDashBoard.Tables("DashBoard5")
                    lblDashBoard5.Text = dsDashBoard.Tables(0).Rows(4).Item("CAPTION")
                    lblDashBoard5.Visible = True
                    For intExpandedStockColIndex = 0 To dgrdDashBoard5.Columns.Count - 1
                        If dgrdDashBoard5.Columns(intExpandedStockColIndex).Visible = True Then
                            dgrdDashBoard5.Columns(intExpandedStockColIndex).Width = dgrdDashBoard5.Columns(intExpandedStockColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard6") Is Nothing Then
                    dgrdDashBoard6.DataSource = dsDashBoard.Tables("DashBoard6")
                    lblDashBoard6.Text = dsDashBoard.Tables(0).Rows(5).Item("CAPTION")
                    lblDashBoard6.Visible = True
                    For intTransferOrderColIndex = 0 To dgrdDashBoard6.Columns.Count - 1
                        If dgrdDashBoard6.Columns(intTransferOrderColIndex).Visible = True Then
                            dgrdDashBoard6.Columns(intTransferOrderColIndex).Width = dgrdDashBoard6.Columns(intTransferOrderColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                        End If
                    Next
                End If
                If Not dsDashBoard.Tables("DashBoard7") Is Nothing Then
                    dgrdDashBoard7.DataSource = dsDashBoard.Tables("DashBoard7")
                    lblDashBoard7.Text = dsDashBoard.Tables(0).Rows(6).Item("CAPTION")
                    lblDashBoard7.Visible = True
                    For intInvOutstandingColIndex = 0 To dgrdDashBoard7.Columns.Count - 1
                        If dgrdDashBoard7.Columns(intInvOutstandingColIndex).Visible = True Then
                            dgrdDashBoard7.Columns(intInvOutstandingColIndex).Width = dgrdDashBoard7.Columns(intInvOutstandingColIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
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
        ' Assigning to the function name sets the return value; Option Strict Off converts the
        ' returned parameter value to Boolean implicitly.
        CheckApprovalRequiredForSam = objMiscItems.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "ApprovalRequiredForSam" & strSamType, strfileName, "")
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
End Class

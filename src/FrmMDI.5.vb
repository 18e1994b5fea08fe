Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Data
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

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
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Answering Yes reaches End, which halts the process at once without raising this form's
        ' Closing or Closed events.
        If MsgBox("Exit ?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            End
        End If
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
    ''' <summary>
    ''' Every returnParamValue lookup in this window reads the file deleted here, so no lookup can
    ''' succeed after closing; File.Delete does nothing when the file is already absent.
    ''' </summary>
    Private Sub FrmMDI_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        File.Delete(gstrFilePath_IbisParameter & "IbisParameters.xml")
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

End Class

' These tests drive the query builder, reports and report rights forms the way a user would and
' check what the forms show, store and print. xUnit creates a new instance for every Fact, so each
' test starts on a new database, and the shared "UI" collection keeps these tests from running in
' parallel. A test seeds rows with Db.Execute, logs in, opens a form, sets controls and clicks
' buttons, then calls Ui.Pump before it asserts. OpenQuery opens frmQueryParameter at a report,
' Result picks the output form from its MDI children, and Column reads that form's grid.
' Ui.Messages holds the texts the forms raised, and tests expect either a given text or none.
Imports System.Reflection
Imports BusServices
Imports CALDEMEX

''' <summary>Reports and the query builder: the pay-in slip report, the reports screen, report rights and the query builder.</summary>
<Collection("UI")>
Public Class ReportTests

    ''' <summary>
    ''' This constructor runs before every test, so no test sees rows left behind by another test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Pumping after the double-click lets the handler's follow-up work, such as opening a child
    ''' form, finish before the caller asserts.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal ctl As Control)
        Ui.DoubleClick(ctl)
        Ui.Pump()
    End Sub

    ''' <summary>
    ''' The search is depth-first and checks a parent before its children, returning the first node
    ''' whose Text matches exactly. If no node matches it returns Nothing.
    ''' </summary>
    Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal strText As String) As TreeNode
        For Each tn As TreeNode In nodes
            If tn.Text = strText Then Return tn
            Dim tnFound As TreeNode = FindNode(tn.Nodes, strText)
            If tnFound IsNot Nothing Then Return tnFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Each item's Checked is set to whether its text is among strTexts. With no texts every item
    ''' is unchecked, and any text missing from the list is ignored.
    ''' </summary>
    Private Shared Sub Check(ByVal lst As ListView, ByVal ParamArray strTexts() As String)
        For Each lvItem As ListViewItem In lst.Items
            lvItem.Checked = strTexts.Contains(lvItem.Text)
        Next
    End Sub

    ''' <summary>Opens the query builder as FrmMDI's QueryBuilder handler does and picks a report in its tree.</summary>
    Private Shared Function OpenQuery(ByVal strReport As String) As frmQueryParameter
        Ui.Login()
        Dim ofrm As New frmQueryParameter
        ofrm.Show()
        Ui.Pump()
        ' If the report name is not in the tree, SelectedNode becomes Nothing and the double-click
        ' opens no report.
        ofrm.tvwMenu.SelectedNode = FindNode(ofrm.tvwMenu.Nodes, strReport)
        DoubleClick(ofrm.tvwMenu)
        Return ofrm
    End Function

    Private Shared Function Result(ByVal ofrm As frmQueryParameter) As FrmQueryBuilder
        ' SingleOrDefault gives Nothing when no result form was opened, for example when the input
        ' was refused. It throws if more than one result form is open.
        Return ofrm.MdiChildren.OfType(Of FrmQueryBuilder)().SingleOrDefault()
    End Function

    Private Shared Function Column(ByVal frm As FrmQueryBuilder, ByVal intCol As Integer) As List(Of String)
        Dim lstValues As New List(Of String)
        For intRow As Integer = 1 To frm.flxResult.Rows - 1
            lstValues.Add(frm.flxResult.TextMatrix(intRow, intCol))
        Next
        Return lstValues
    End Function

    <Fact>
    Public Sub TheQueryBuilderListsTheLocationsOfTheCheckedStates()
        Db.Execute("INSERT OR IGNORE INTO SndHoState (STATE_ID, STATE_NAME, COM_ID, ZONE) VALUES ('GJ', 'GUJARAT', 'C01', 'WEST'), ('KA', 'KARNATAKA', 'C01', 'SOUTH')")
        Db.Execute("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE, LOC_CITY) VALUES ('AHMD', 'AHMEDABAD DEPOT', 'C01', 'GJ', 'AHMEDABAD'), ('BLR1', 'BANGALORE DEPOT', 'C01', 'KA', 'BANGALORE'), ('SRT1', 'SURAT DEPOT', 'C01', 'GJ', 'SURAT')")
        Dim ofrm As frmQueryParameter = OpenQuery("Location List")
        ' The first list must hold one entry for every state of company C01, including states
        ' seeded outside this test.
        Assert.Equal(CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoState WHERE COM_ID = 'C01'")), ofrm.lstCriteria1.Items.Count)
        Check(ofrm.lstCriteria1, "GUJARAT", "MAHARASHTRA")
        ofrm.cmdOk.PerformClick()
        Ui.Pump()

        Dim frm As FrmQueryBuilder = Result(ofrm)
        Assert.NotNull(frm)
        Assert.Equal("LOCATION LIST", frm.lblReportTitle.Text.ToUpper())
        Assert.Equal("CODE", frm.flxResult.TextMatrix(0, 0))
        ' Every location of the two states (other areas seed locations too), by code; none of Karnataka.
        Dim lstExpected As New List(Of String)
        For Each dr As DataRow In Db.GetDataSet("L", "SELECT LOC_ID FROM SndHoLocation WHERE LOC_STATE IN ('GJ', 'MH') ORDER BY LOC_ID").Tables(0).Rows
            lstExpected.Add(CStr(dr(0)))
        Next
        Assert.Subset(New HashSet(Of String)(lstExpected), New HashSet(Of String)({"AHMD", "HDOF", "SRT1"}))
        ' Order matters here: the grid must list the codes in the same ascending LOC_ID order as
        ' the query.
        Assert.Equal(lstExpected.ToArray(), Column(frm, 0).ToArray())
        Assert.Equal(lstExpected.Count & " Record(s)", frm.lblRecords.Text)
        Assert.False(ofrm.GrpButtons.Visible)

        ' The backslashes in the parameter path are swapped for the platform separator, so the
        ' Print folder can be found on any runner.
        Dim strFolder As String = IO.Path.Combine(gstrFilePath_IbisParameter.Replace("\"c, IO.Path.DirectorySeparatorChar), "Print")
        ' The folder may not exist before the first print, which counts as zero files.
        Dim intBefore As Integer = If(IO.Directory.Exists(strFolder), IO.Directory.GetFiles(strFolder).Length, 0)
        frm.CmdPrint.PerformClick()
        ' The newest file by write time is taken as this printout, and the next line confirms that
        ' a file was added.
        Dim strNewest As String = IO.Directory.GetFiles(strFolder).OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
        Assert.True(IO.Directory.GetFiles(strFolder).Length > intBefore)
        Dim strText As String = IO.File.ReadAllText(strNewest)
        Assert.Contains("SURAT DEPOT", strText)
        Assert.DoesNotContain("BANGALORE", strText)
        Assert.Empty(Ui.Messages)
        ofrm.Close()
    End Sub

    <Fact>
    Public Sub NothingCheckedInTheListShowsTheFormsMessageAndNoResult()
        Dim ofrm As frmQueryParameter = OpenQuery("Location List")
        Check(ofrm.lstCriteria1)
        ofrm.cmdOk.PerformClick()
        Ui.Pump()
        ' With nothing checked, the form shows its message and opens no result.
        Assert.Contains("Criteria Not Selected in the First List", Ui.Messages)
        Assert.Null(Result(ofrm))
        ofrm.Close()
    End Sub

    <Fact>
    Public Sub ADateRangeReportShowsTheChequesOfThePeriodAndRefusesAReversedRange()
        ' The three cheques get their dates as parameters. The first two fall inside the range
        ' used later, and the third, with status 'C', falls after it.
        Db.Execute("INSERT INTO SndPDCheques VALUES ('C01', 'HDOF', 'L01', 'PD1', 'A1', '100201', ?, 5000, 'HDFC BANK', 'PUNE', 'P'), " &
                   "('C01', 'HDOF', 'L01', 'PD2', 'A2', '100202', ?, 7500, 'ICICI BANK', 'PUNE', 'P'), ('C01', 'HDOF', 'L01', 'PD3', 'A3', '100203', ?, 900, 'SBI', 'PUNE', 'C')",
                   #4/10/2026#, #5/20/2026#, #6/15/2026#)
        Dim ofrm As frmQueryParameter = OpenQuery("Post Dated Cheques")
        Assert.Equal("All Team", ofrm.icmbLob.Text)
        ' A from date later than the to date must be refused without opening a result.
        ofrm.DtpFromDate.Value = #6/1/2026#
        ofrm.DtpToDate.Value = #4/1/2026#
        ofrm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("From Date cannot be Greater than To Date", Ui.Messages)
        Assert.Null(Result(ofrm))

        ' The same form is reused after the refusal, so it must still accept a valid range.
        ofrm.DtpFromDate.Value = #4/1/2026#
        ofrm.DtpToDate.Value = #5/31/2026#
        ofrm.cmdOk.PerformClick()
        Ui.Pump()
        Dim frm As FrmQueryBuilder = Result(ofrm)
        Assert.Equal(New String() {"100201", "100202"}, Column(frm, 0).ToArray())
        ' The grid shows zero-padded day/month/year dates, while lblComment on the next line shows
        ' dates without padding.
        Assert.Equal("20/05/2026", frm.flxResult.TextMatrix(2, 1))
        Assert.Equal("( From Date : 1/4/2026 To Date : 31/5/2026)", frm.lblComment.Text)
        ofrm.Close()
    End Sub

    <Fact>
    Public Sub AReportWithAPreparatoryStepFillsItsWorkTableFirst()
        ' Two cheques at the same bank fall before the as-on date and the third falls after it.
        Db.Execute("INSERT INTO SndPDCheques VALUES ('C01', 'HDOF', 'L01', 'PD1', 'A1', '1', ?, 5000, 'HDFC BANK', 'PUNE', 'P'), ('C01', 'HDOF', 'L01', 'PD2', 'A2', '2', ?, 2500, 'HDFC BANK', 'PUNE', 'P'), " &
                   "('C01', 'HDOF', 'L01', 'PD3', 'A3', '3', ?, 900, 'SBI', 'PUNE', 'P')", #4/10/2026#, #4/12/2026#, #4/20/2026#)
        Dim ofrm As frmQueryParameter = OpenQuery("Cheques Pending As On")
        ' This report works from a single as-on date, so only the to date is enabled.
        Assert.False(ofrm.DtpFromDate.Enabled)
        ofrm.DtpToDate.Value = #4/15/2026#
        ofrm.cmdOk.PerformClick()
        Ui.Pump()
        ' The preparatory step writes one summary row per bank into a work table keyed by the
        ' logged-in user. Only cheques up to the as-on date count: 2 cheques, 5000 + 2500 = 7500.
        Dim ds As DataSet = Db.GetDataSet("S", "SELECT BANK_NAME, CHEQUES, AMOUNT FROM SndRptPDCBankSummary WHERE USER_ID = 'ADM'")
        Assert.Single(ds.Tables(0).Rows)
        ' The boxed values are compared with Equals, so the expected values must match the stored
        ' types exactly: Long for the count and Double for the amount.
        Assert.Equal(2L, ds.Tables(0).Rows(0)("CHEQUES"))
        Assert.Equal(7500.0, ds.Tables(0).Rows(0)("AMOUNT"))
        Dim frm As FrmQueryBuilder = Result(ofrm)
        Assert.Equal("HDFC BANK", frm.flxResult.TextMatrix(1, 0))
        Assert.Equal("( AsOn Date : 15/4/2026)", frm.lblComment.Text)
        ofrm.Close()
    End Sub

    <Fact>
    Public Sub TheSecondListFollowsTheUsersCheckedInTheFirst()
        Dim ofrm As frmQueryParameter = OpenQuery("User Rights")
        Assert.True(ofrm.CmdView.Visible)
        ' The second list stays empty until View loads it from the users checked in the first
        ' list.
        Assert.Equal(0, ofrm.lstCriteria2.Items.Count)
        Check(ofrm.lstCriteria1, "ADMIN")
        ofrm.CmdView.PerformClick()
        Ui.Pump()
        Assert.True(ofrm.lstCriteria2.Items.Count > 10)
        Check(ofrm.lstCriteria2, "mnuReports", "QueryBuilder")
        ofrm.cmdOk.PerformClick()
        Ui.Pump()
        Dim frm As FrmQueryBuilder = Result(ofrm)
        Assert.Equal(New String() {"QueryBuilder", "mnuReports"}, Column(frm, 1).ToArray())
        Assert.Equal("Y", frm.flxResult.TextMatrix(1, 6))
        ofrm.Close()
    End Sub

    <Fact>
    Public Sub TheReportsScreenShowsTheReportTreeAndPointsTheViewerAtTheChosenReport()
        ' Stock Statement belongs to module SND at HDOF and should become the third report under
        ' Sales Reports. Branch Only belongs to location BOM1 and is expected nowhere in the tree.
        Db.Execute("INSERT INTO IBISReports VALUES ('9', 'Stock Statement', '1', 'http://localhost/ReportServer', '/CALDEMEX/StockStatement', 'http://reports.example/ReportServer', 'SND', 'HDOF', 3), ('10', 'Branch Only', '1', 'u', '/x', 'u', 'SND', 'BOM1', 4)")
        Ui.Login()
        ' FrmMDI uses the form's default instance (My.Forms).
        Dim frm As FrmReports = CALDEMEX.My.MyProject.Forms.FrmReports
        ' The module name is set before Show, and the test relies on the tree being built only
        ' when the form is shown.
        frm.mstrModuleName = "SND"
        frm.Show()
        Ui.Pump()
        Assert.Equal(New String() {"Sales Reports", "Accounts Reports"}, frm.Tvw.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Assert.Equal(New String() {"Daily Sales Register", "Product Wise Sales", "Stock Statement"}, frm.Tvw.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Assert.False(frm.chkReportUrl.Checked)

        frm.Tvw.SelectedNode = frm.Tvw.Nodes(0).Nodes(2)
        DoubleClick(frm.Tvw)
        Assert.Equal("Reports- Stock Statement", frm.Text)
        Assert.Equal("/CALDEMEX/StockStatement", frm.RptVw.ServerReport.ReportPath)
        Assert.Equal("http://localhost/ReportServer", frm.RptVw.ServerReport.ReportServerUrl.ToString())
        ' Checking the box makes the next double-click on the same node point the viewer at the
        ' report's second server URL.
        frm.chkReportUrl.Checked = True
        DoubleClick(frm.Tvw)
        Assert.Equal("http://reports.example/ReportServer", frm.RptVw.ServerReport.ReportServerUrl.ToString())
        Assert.Empty(Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReportRightsOpensWithoutItsSqlServerAndListsNothing()
        ' The test runner's configuration names no SQL Server (ReportsConnectionString), so the
        ' form reaches none: it opens as FrmMDI opens it, with an empty report list.
        Ui.Login()
        Dim frm As FrmReportsRights = CALDEMEX.My.MyProject.Forms.FrmReportsRights
        frm.Show()
        Ui.Pump()
        Assert.True(frm.Visible)
        ' The count leaves out the grid's placeholder row for new entries.
        Assert.Equal(0, frm.dgvDetails.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Empty(Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReportRightsGivesTheReportServerTheConfiguredAccount()
        ' The test runner's configuration names no report server account either, so the
        ' credentials given with a Dimensions click are empty.
        Ui.Login()
        Dim frm As FrmReportsRights = CALDEMEX.My.MyProject.Forms.FrmReportsRights
        frm.Show()
        Ui.Pump()
        Dim dtbReports As New DataTable
        ' The table carries the columns the grid reads, including Dimensions, whose cell click is
        ' raised below.
        For Each strCol As String In New String() {"ReportID", "ReportName", "ReportServerUrl", "ReportPath", "ExternalServerUrl", "Dimensions"}
            dtbReports.Columns.Add(strCol)
        Next
        dtbReports.Rows.Add("1", "Stock Statement", "http://localhost/ReportServer", "/CALDEMEX/StockStatement", "http://reports.example/ReportServer", "...")
        frm.dgvDetails.DataSource = dtbReports
        Ui.Pump()
        ' Ui.Raise calls the grid's protected OnCellClick as if the user had clicked the
        ' Dimensions cell of row 0.
        Ui.Raise(frm.dgvDetails, "OnCellClick", New DataGridViewCellEventArgs(frm.dgvDetails.Columns("Dimensions").Index, 0))
        Assert.Empty(Ui.Messages)
        Assert.Equal("/CALDEMEX/StockStatement", frm.rptView.ServerReport.ReportPath)
        Dim objCredential As Net.NetworkCredential = frm.rptView.ServerReport.ReportServerCredentials.NetworkCredentials
        ' Appending "" turns Nothing into "", so an unset value and an empty value both pass.
        Assert.Equal("", objCredential.UserName & "")
        Assert.Equal("", objCredential.Password & "")
        Assert.Equal("", objCredential.Domain & "")
        frm.Close()
    End Sub

    <Fact>
    Public Sub ThePayInSlipReportOpensAtTheLoginDate()
        Ui.Login()
        Dim frm As New Report
        frm.Show()
        Ui.Pump()
        ' Only the date parts are compared, because the pickers may also carry a time of day.
        Assert.Equal(CDate(gStrLoginDate).Date, frm.dtpFromDate.Value.Date)
        Assert.Equal(CDate(gStrLoginDate).Date, frm.dtpUptoDate.Value.Date)
        ' Showing the report with the default dates must raise no message.
        frm.btnShow.PerformClick()
        Ui.Pump()
        Assert.Empty(Ui.Messages)
        frm.Close()
    End Sub

End Class

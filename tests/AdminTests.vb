' Tests the administration screens by driving the real forms: each test shows a form, types into
' its text boxes, clicks its buttons with PerformClick, queues message-box answers with Ui.Answer
' before the click that needs them, and then checks the rows that were saved by querying the
' database through Q. The group tests create the groups whose rights the user tests then copy. The
' month-close, export and import tests call the business services directly, in the same order the
' menu handlers named in their summaries use. Tests whose grid reads depend on work done after a
' click call Ui.Pump before reading. The "UI" collection keeps xUnit from running these tests in
' parallel with others in that collection.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Administration: group and user rights, month close, IBIS and the data exchange with head office.</summary>
<Collection("UI")>
Public Class AdminTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for every Fact, so Ui.NewDatabase runs once before
    ''' each test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' The objValues fill the ? placeholders in order; Status, for example, passes one month for
    ''' its single ?. Only the first table of the returned DataSet is used.
    ''' </summary>
    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

    ''' <summary>
    ''' Row 0 is the grid's header, so the scan starts at 1 and the first exact match wins. A text
    ''' that is not in the column throws, so the test fails at the lookup instead of clicking a
    ''' wrong row.
    ''' </summary>
    Private Shared Function RowOf(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intCol As Integer, ByVal strText As String) As Integer
        For i As Integer = 1 To flx.Rows - 1
            If flx.TextMatrix(i, intCol) = strText Then Return i
        Next
        Throw New ArgumentException(strText & " not in grid")
    End Function

    ''' <summary>
    ''' The menu item name and the caption are set before Show, as the menu would set them, and
    ''' Ui.Pump runs before any control is read.
    ''' </summary>
    Private Shared Function OpenGroupRights() As frmGroupRights
        Dim frm As New frmGroupRights
        frm.strMnuItem = "mnuGroupRights"
        frm.Text = "Group Rights Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' Each right is "menu:column". The menu name is looked up in column 2 of flxRights and the
    ''' column number is double-clicked; "mnuCustomer:5" double-clicks column 5 of the mnuCustomer
    ''' row. A right without a colon fails on strParts(1), and a non-numeric column fails in CInt.
    ''' "Yes" is queued for the save prompt and "OK" for the message that follows it.
    ''' </summary>
    Private Shared Sub AddGroup(ByVal strId As String, ByVal strName As String, ByVal ParamArray strRights() As String)
        Dim frm As frmGroupRights = OpenGroupRights()
        frm.cmdAdd.PerformClick()
        frm.txtID.Text = strId
        frm.txtName.Text = strName
        frm.txtDescription.Text = strName & " group"
        For Each strRight As String In strRights      ' "mnuCustomer:5" = menu item and column
            Dim strParts() As String = strRight.Split(":"c)
            DblClick(frm.flxRights, RowOf(frm.flxRights, 2, strParts(0)), CInt(strParts(1)))
        Next
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        frm.Close()
    End Sub

    <Fact>
    Public Sub GroupRightsAreSavedFoundAndShownAgain()
        Ui.Login()
        ' Columns 5 and 8 are granted and column 6 is not, so the first query expects CANADD = Y,
        ' CANEDIT = N and CANFIND = Y. The message text is matched exactly as the form spells it.
        AddGroup("0002", "SALES", "mnuCustomer:5", "mnuCustomer:8", "mnuTransporter:8")
        Assert.Contains("Group 0002 added sucessfully", Ui.Messages)
        Dim dtb As DataTable = Q("SELECT CANADD, CANEDIT, CANFIND FROM SndHoGroupRights WHERE GROUP_ID = '0002' AND FORM_ID = 'mnuCustomer'")
        Assert.Equal("Y", dtb.Rows(0)("CANADD")) : Assert.Equal("N", dtb.Rows(0)("CANEDIT")) : Assert.Equal("Y", dtb.Rows(0)("CANFIND"))

        Dim frm As frmGroupRights = OpenGroupRights()
        ' "SAL" finds SALES, so the name search is not an exact match. Row 1 is the first result
        ' row.
        frm.txtName.Text = "SAL"
        frm.cmdFind.PerformClick()
        Assert.Equal("0002", frm.flxList.TextMatrix(1, 1))
        Assert.Equal("SALES", frm.flxList.TextMatrix(1, 2))
        ' Double-clicking the list row loads the group, so its rights show again in flxRights with
        ' Y in column 5 and N in column 6.
        DblClick(frm.flxList, 1, 1)
        Dim intRow As Integer = RowOf(frm.flxRights, 2, "mnuCustomer")
        Assert.Equal("Y", frm.flxRights.TextMatrix(intRow, 5))
        Assert.Equal("N", frm.flxRights.TextMatrix(intRow, 6))

        ' Edit: give Edit on mnuCustomer and rename.
        frm.CmdEdit.PerformClick()
        frm.txtName.Text = "SALES DESK"
        ' Column 6 was N, so this double-click grants CANEDIT; the one save must store both this
        ' and the new name.
        DblClick(frm.flxRights, intRow, 6)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("SALES DESK", Q("SELECT GROUPNAME FROM SndHoGroup WHERE GROUP_ID = '0002'").Rows(0)(0))
        Assert.Equal("Y", Q("SELECT CANEDIT FROM SndHoGroupRights WHERE GROUP_ID = '0002' AND FORM_ID = 'mnuCustomer'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AGroupWithoutNameOrWithAShortIdIsNotSaved()
        Ui.Login()
        Dim frm As frmGroupRights = OpenGroupRights()
        frm.cmdAdd.PerformClick()
        frm.txtID.Text = "0003"
        frm.txtDescription.Text = "no name"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("please enter group name ", Ui.Messages)
        frm.txtID.Text = "03"
        frm.txtName.Text = "X"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("please enter a valid 4 characters long group ID", Ui.Messages)
        Assert.Equal(0L, CLng(Q("SELECT COUNT(*) FROM SndHoGroup WHERE GROUP_ID IN ('0003', '03')").Rows(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AGroupWithoutDescriptionIsFound()
        Ui.Login()
        ' Only the id and name are given, so the description is left empty, and the find must
        ' still list the group with an empty column 3.
        Ui.Exec("INSERT INTO SndHoGroup (GROUP_ID, GROUPNAME) VALUES ('0000', 'CASHIER')")
        Dim frm As frmGroupRights = OpenGroupRights()
        frm.txtName.Text = "CASH"
        frm.cmdFind.PerformClick()
        Assert.Equal("0000", frm.flxList.TextMatrix(1, 1))
        Assert.Equal("", frm.flxList.TextMatrix(1, 3))
        frm.Close()
    End Sub

    Private Shared Function OpenUserRights() As frmUserRights
        Dim frm As New frmUserRights
        frm.strMnuItem = "mnuUserRights"
        frm.Text = "User Rights Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub AUserIsSavedWithHisDivisionLocationAndGroupsAndGetsTheirRights()
        Ui.Login()
        AddGroup("0002", "SALES", "mnuCustomer:5", "mnuCustomer:8")
        Dim frm As frmUserRights = OpenUserRights()
        frm.cmdAdd.PerformClick()
        frm.txtUserID.Text = "CLK"
        frm.txtUserName.Text = "COUNTER CLERK"
        frm.txtPwd.Text = "clerk1"
        frm.txtCPwd.Text = "clerk1"
        ' Column 3 is the selection column of both grids; double-clicking the HDOF row turns it to
        ' "Y".
        DblClick(frm.flxDiv, RowOf(frm.flxDiv, 1, "L01"), 3)
        Dim intLoc As Integer = RowOf(frm.flxLocation, 1, "HDOF")
        DblClick(frm.flxLocation, intLoc, 3)
        Assert.Equal("Y", frm.flxLocation.TextMatrix(intLoc, 3))

        ' The groups of the location, in the dialog that "Show" opens.
        Raise(frm.flxLocation, "OnClick")
        Assert.True(frm.cmdShow.Visible)
        ' The test expects PerformClick on cmdShow not to return while frmUserGroup is open. The
        ' dialog is therefore answered from a Windows Forms timer, whose Tick runs on the UI
        ' thread inside the dialog's message loop. The handler waits until the dialog is visible,
        ' stops the timer first so that it acts only once, grants group 0002 through column 5 and
        ' clicks OK. If blnSeen is still False, the dialog never appeared.
        Dim tmr As New Timer With {.Interval = 100}
        Dim blnSeen As Boolean = False
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As frmUserGroup = Application.OpenForms.OfType(Of frmUserGroup)().FirstOrDefault()
                                 If dlg Is Nothing OrElse Not dlg.Visible Then Exit Sub
                                 tmr.Stop()
                                 blnSeen = True
                                 DblClick(dlg.flxGroup, RowOf(dlg.flxGroup, 2, "0002"), 5)
                                 dlg.cmdOK.PerformClick()
                             End Sub
        tmr.Start()
        frm.cmdShow.PerformClick()
        tmr.Dispose()
        Assert.True(blnSeen)

        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("User CLK saved sucessfully", Ui.Messages)
        Assert.Equal("COUNTER CLERK", Q("SELECT USER_NAME FROM SndHoUser WHERE USER_ID = 'CLK' AND LOC_ID = 'HDOF' AND USER_PWD = 'clerk1'").Rows(0)(0))
        Assert.Equal(1L, CLng(Q("SELECT COUNT(*) FROM SndHoUserGroup WHERE USER_ID = 'CLK' AND LOC_ID = 'HDOF' AND GROUP_ID = '0002'").Rows(0)(0)))
        ' The user's rights are copied from group 0002, giving CANADD and CANFIND Y and CANEDIT N
        ' for division L01.
        Dim dtb As DataTable = Q("SELECT CANADD, CANEDIT, CANFIND FROM SndHoUserRights WHERE USER_ID = 'CLK' AND LOC_ID = 'HDOF' AND LOB_ID = 'L01' AND MENU_ITEM = 'mnuCustomer'")
        Assert.Equal("Y", dtb.Rows(0)("CANADD")) : Assert.Equal("N", dtb.Rows(0)("CANEDIT")) : Assert.Equal("Y", dtb.Rows(0)("CANFIND"))
        ' The || operator joins the five flags into one string, so any Y matches; flags N, Y, N,
        ' N, N give "NYNNN", which LIKE '%Y%' counts. A count of 0 means that no other menu got a
        ' right.
        Assert.Equal(0L, CLng(Q("SELECT COUNT(*) FROM SndHoUserRights WHERE USER_ID = 'CLK' AND CANADD || CANEDIT || CANFIND || CANDELETE || CANPRINT LIKE '%Y%' AND MENU_ITEM <> 'mnuCustomer'").Rows(0)(0)))

        ' Find him again; a later change of his group reaches his rights.
        frm.txtUserID.Text = "CL"
        frm.cmdFind.PerformClick()
        Assert.Equal("CLK", frm.flxList.TextMatrix(1, 1))
        DblClick(frm.flxList, 1, 1)
        Assert.Equal("COUNTER CLERK", frm.txtUserName.Text)
        Assert.Equal("Y", frm.flxLocation.TextMatrix(intLoc, 3))
        frm.Close()
        ' Group 0002 is now given Edit on mnuCustomer, and its save must also update the rights of
        ' CLK, who is in that group.
        Dim frmGroup As frmGroupRights = OpenGroupRights()
        frmGroup.txtID.Text = "0002"
        frmGroup.cmdFind.PerformClick()
        DblClick(frmGroup.flxList, 1, 1)
        frmGroup.CmdEdit.PerformClick()
        DblClick(frmGroup.flxRights, RowOf(frmGroup.flxRights, 2, "mnuCustomer"), 6)
        Ui.Answer("Yes")
        frmGroup.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("Y", Q("SELECT CANEDIT FROM SndHoUserRights WHERE USER_ID = 'CLK' AND MENU_ITEM = 'mnuCustomer'").Rows(0)(0))
        frmGroup.Close()
    End Sub

    <Fact>
    Public Sub AUserWithAShortIdATakenIdOrNoDivisionIsNotSaved()
        Ui.Login()
        Dim frm As frmUserRights = OpenUserRights()
        frm.cmdAdd.PerformClick()
        frm.txtUserID.Text = "AB"
        frm.txtUserName.Text = "SHORT"
        frm.txtPwd.Text = "x" : frm.txtCPwd.Text = "x"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("User ID should be three characters long ", Ui.Messages)
        frm.txtUserID.Text = "ABC"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("You have to enter atleast one Division ", Ui.Messages)
        frm.txtUserID.Text = "ADM"
        DblClick(frm.flxDiv, 1, 3)
        DblClick(frm.flxLocation, 1, 3)
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("sorry. cannot add this entry. Choose another userId", Ui.Messages)
        ' ADM is left out of the count because it exists before the test starts.
        Assert.Equal(0L, CLng(Q("SELECT COUNT(*) FROM SndHoUser WHERE USER_ID IN ('AB', 'ABC') OR USER_NAME = 'SHORT'").Rows(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AnInactiveUserIsShownInactive()
        Ui.Login()
        ' The last value is IS_ACTIVE, which the next test queries by name; 'N' makes the user
        ' inactive.
        Ui.Exec("INSERT INTO SndHoUser VALUES ('OLD', 'OLD CLERK', 'old123', 'HDOF', 'C01', 'ADMIN', 'N')")
        Dim frm As frmUserRights = OpenUserRights()
        frm.txtUserID.Text = "OLD"
        frm.cmdFind.PerformClick()
        DblClick(frm.flxList, 1, 1)
        Assert.Equal("OLD CLERK", frm.txtUserName.Text)
        Assert.False(frm.chkIsActive.Checked)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AUserMadeInactiveIsSavedInactive()
        Ui.Login()
        Ui.Exec("INSERT INTO SndHoUser VALUES ('OLD', 'OLD CLERK', 'old123', 'HDOF', 'C01', 'ADMIN', 'Y')")
        ' The user is given a location and a division, so the edit save does not stop at the
        ' division check seen in the short-id test.
        Ui.Exec("INSERT INTO SndHoUserLocation VALUES ('C01', 'OLD', 'HDOF')")
        Ui.Exec("INSERT INTO SndHoUserLob VALUES ('C01', 'OLD', 'L01')")
        Dim frm As frmUserRights = OpenUserRights()
        frm.txtUserID.Text = "OLD"
        frm.cmdFind.PerformClick()
        DblClick(frm.flxList, 1, 1)
        Assert.True(frm.chkIsActive.Checked)
        frm.CmdEdit.PerformClick()
        frm.chkIsActive.Checked = False
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("User OLD saved sucessfully", Ui.Messages)
        Assert.Equal("N", Q("SELECT IS_ACTIVE FROM SndHoUser WHERE USER_ID = 'OLD'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TheGroupsOfALocationListAGroupWithoutDescription()
        Ui.Login()
        Ui.Exec("INSERT INTO SndHoGroup (GROUP_ID, GROUPNAME) VALUES ('0000', 'CASHIER')")
        Dim frm As frmUserRights = OpenUserRights()
        ' ClickCell on the HDOF row, not a double-click, is enough here to use cmdShow.
        ClickCell(frm.flxLocation, RowOf(frm.flxLocation, 1, "HDOF"), 3)
        Dim intRows As Integer = 0
        WhenShown(Of frmUserGroup)(Sub(dlg)
                                       intRows = dlg.flxGroup.Rows
                                       dlg.cmdOK.PerformClick()
                                   End Sub)
        frm.cmdShow.PerformClick()
        ' The dialog grid has one header row plus one row per group, so the total matches only if
        ' group 0000, which has no description, is listed too.
        Assert.Equal(1 + CInt(Q("SELECT COUNT(*) FROM SndHoGroup").Rows(0)(0)), intRows)
        frm.Close()
    End Sub

    Private Shared Function OpenMonthCloseController() As FrmMonthCloseController
        Dim frm As New FrmMonthCloseController
        frm.strMnuItem = "mnuMonthCloseController"
        frm.Text = "Month Close Controller"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' The tick goes into the grid's bound DataTable, on its first row, the location whose status
    ''' Status reads. The radio button chooses the action and OK applies it.
    ''' </summary>
    Private Shared Sub Choose(ByVal frm As FrmMonthCloseController, ByVal rb As RadioButton)
        CType(frm.dgrdLocation.DataSource, DataTable).Rows(0)("CHK") = True
        rb.Checked = True
        frm.cmdOK.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>
    ''' Months are texts such as "APR-2026". A month that has no row for HDOF fails on Rows(0).
    ''' </summary>
    Private Shared Function Status(ByVal strMonth As String) As String
        Return Q("SELECT STATUS FROM SndHoMonthClose WHERE LOC_ID = 'HDOF' AND CURRENT_MONTH = ?", strMonth).Rows(0)(0).ToString
    End Function

    <Fact>
    Public Sub TheControllerClosesBlocksAndReopensMonths()
        Ui.Login()
        Dim frm As FrmMonthCloseController = OpenMonthCloseController()
        Assert.Equal("APR-2026", frm.dgrdLocation.Rows(0).Cells("CURRENT_MONTH").Value)
        frm.cmdOK.PerformClick()
        Assert.Contains("Please Select Atleast One Location", Ui.Messages)
        Assert.Equal("O", Status("APR-2026"))

        ' Closing the current month turns APR-2026 to "C", opens MAY-2026 and moves the grid on to
        ' MAY-2026.
        Choose(frm, frm.rblCloseCurrentMonth)
        Assert.Contains("HEAD OFFICE: APR-2026 closed", Ui.Messages)
        Assert.Equal("C", Status("APR-2026")) : Assert.Equal("O", Status("MAY-2026"))
        Assert.Equal("MAY-2026", frm.dgrdLocation.Rows(0).Cells("CURRENT_MONTH").Value)

        Choose(frm, frm.rblBlockAllTransaction)
        Assert.Equal("B", Status("MAY-2026"))
        Choose(frm, frm.rblOpenTrans)
        Assert.Equal("O", Status("MAY-2026"))
        ' Reopening the previous month sets APR-2026 back to "O" and MAY-2026 to "N", and the grid
        ' goes back to APR-2026.
        Choose(frm, frm.rblOpenPreviousMonth)
        Assert.Equal("O", Status("APR-2026")) : Assert.Equal("N", Status("MAY-2026"))
        Assert.Equal("APR-2026", frm.dgrdLocation.Rows(0).Cells("CURRENT_MONTH").Value)
        frm.Close()
    End Sub

    ''' <summary>The service calls of FrmMDI's mnuMonthClose handler (which ends the program), month by month to the year's end.</summary>
    <Fact>
    Public Sub MonthCloseClosesEachMonthAndAtTheYearsEndTheYear()
        Ui.Login()
        Dim objCm As New BusServices.bsMonthClose
        Dim strName As String = ""
        Assert.Equal("MONTH", objCm.CheckForMonthYearClose(gStrLocCode, gStrCompCode, gStrLoginDate, gStrLOBCode, strName))
        Assert.Equal("APR-2026", strName)
        ' Eleven month closes take APR-2026 through FEB-2027, which leaves MAR-2027 as the last
        ' month of the year; the check then reports "YEAR" instead of "MONTH".
        For i As Integer = 1 To 11
            objCm.NextMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gstrUserId, gStrLoginDate, gstFromDate, gstrUpToDate, "C01", "N", "N", "MONTH")
        Next
        Assert.Equal("YEAR", objCm.CheckForMonthYearClose(gStrLocCode, gStrCompCode, gStrLoginDate, gStrLOBCode, strName))
        Assert.Equal("MAR-2027", strName)
        ' The year close closes period 2026 and opens 2027 from 2027-04-01 to 2028-03-31, with
        ' APR-2027 open.
        objCm.NextMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gstrUserId, gStrLoginDate, gstFromDate, gstrUpToDate, "C01", "N", "N", "YEAR")
        Assert.Equal("CLOSE", Q("SELECT PARAM_VALUE FROM SndHoAccPeriod WHERE YEAR_ID = '2026'").Rows(0)(0))
        Dim dtb As DataTable = Q("SELECT PARAM_VALUE, date(FROM_DATE) AS F, date(UPTO_DATE) AS U FROM SndHoAccPeriod WHERE YEAR_ID = '2027' AND LOC_ID = 'HDOF' AND LOB_ID = 'L01'")
        Assert.Equal("OPEN", dtb.Rows(0)("PARAM_VALUE")) : Assert.Equal("2027-04-01", dtb.Rows(0)("F")) : Assert.Equal("2028-03-31", dtb.Rows(0)("U"))
        Assert.Equal("O", Status("APR-2027"))
        ' The loop logs 11 MONTH rows, so the count of 12 means the year close also logs a MONTH
        ' row for MAR-2027 as well as its own YEAR row.
        Assert.Equal(12L, CLng(Q("SELECT COUNT(*) FROM SndMonthCloseLog WHERE CLOSE_TYPE = 'MONTH'").Rows(0)(0)))
        Assert.Equal(1L, CLng(Q("SELECT COUNT(*) FROM SndMonthCloseLog WHERE CLOSE_TYPE = 'YEAR'").Rows(0)(0)))
        objCm.UpdatedCustomerMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstFromDate, gstrUpToDate, "C01", "")
        Assert.Equal("MAR-2027", Q("SELECT CURRENT_MONTH FROM SndMonthCloseLog WHERE CLOSE_TYPE = 'CUSTOMER'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub IbisRunsStatementsQueriesAndSchema()
        Ui.Login()
        Dim frm As New frmIBIS
        frm.Show()
        Ui.Pump()
        frm.rdNonQuery.Checked = True
        frm.txtQuery.Text = "INSERT INTO SndHoState (STATE_ID, STATE_NAME, COM_ID, ZONE) VALUES ('TN', 'TAMIL NADU', 'C01', 'SOUTH')"
        frm.cmdExecute.PerformClick()
        Assert.Equal("1 row(s) affected", frm.txtResult.Text)
        frm.rdGrid.Checked = True
        frm.txtQuery.Text = "SELECT STATE_ID, STATE_NAME FROM SndHoState WHERE STATE_ID = 'TN'"
        frm.cmdExecute.PerformClick()
        Assert.Equal("TAMIL NADU", CType(frm.grdResult.DataSource, DataTable).Rows(0)("STATE_NAME"))
        frm.rdSchema.Checked = True
        frm.txtQuery.Text = "CREATE TABLE SndScratch (A TEXT); CREATE INDEX IX_SndScratch ON SndScratch (A)"
        frm.cmdExecute.PerformClick()
        frm.rdgetSchema.Checked = True
        frm.txtQuery.Text = "SELECT name FROM sqlite_master WHERE name LIKE '%SndScratch' ORDER BY name"
        frm.cmdExecute.PerformClick()
        Assert.Equal("IX_SndScratch" & vbCrLf & "SndScratch" & vbCrLf, frm.txtResult.Text)
        frm.rdNonQuery.Checked = True
        frm.txtQuery.Text = "DELETE FROM NoSuchTable"
        frm.cmdExecute.PerformClick()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("no such table"))
        frm.Close()
    End Sub

    ''' <summary>A branch (BR01) that the tests log in at by setting the session's location.</summary>
    Private Shared Sub MakeBranch()
        BusServices.Db.Execute("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('BR01', 'PUNE BRANCH', 'C01', 'MH')")
        BusServices.Db.Execute("INSERT INTO SndHoAccPeriod VALUES ('C01', 'L01', 'BR01', '2026', 'P2026', '2026-2027', '2026-04-01', '2027-03-31', 'OPEN', NULL)")
        BusServices.Db.Execute("INSERT INTO SndHoUser VALUES ('BRU', 'BRANCH USER', 'b', 'BR01', 'C01', NULL, 'Y')")
        BusServices.Db.Execute("INSERT INTO SndHoUserRights VALUES ('C01', 'BR01', 'L01', 'BRU', 'mnuCustomer', 'Y', 'Y', 'Y', 'Y', 'Y')")
        gStrLocCode = "BR01"
    End Sub

    ''' <summary>The service calls of FrmMDI's mnuExport handler, at a branch.</summary>
    <Fact>
    Public Sub ExportSendsTheBranchsRowsToHeadOfficeOnce()
        Ui.Login()
        MakeBranch()
        Dim wsObj As New BusServices.WsExport.WsExport
        Dim wsImport As New BusServices.WsImport.WsImport
        Dim dtsExport As New DataSet
        ' GetEndID gives the last batch that head office took in from this location. ExportData
        ' returns an empty string when it succeeds and puts the branch's one accounting period
        ' into the dataset.
        Dim lngEndId As Long = wsImport.GetEndID("HDOF")
        Assert.Equal("", wsObj.ExportData(gStrCompCode, gStrLocCode, dtsExport, lngEndId))
        Assert.Equal(1, dtsExport.Tables("SndHoAccPeriod").Rows.Count)
        ' Head office has lost the branch's period; the batch brings it back.
        BusServices.Db.Execute("DELETE FROM SndHoAccPeriod WHERE LOC_ID = 'BR01'")
        Dim strMsg As String = wsImport.ExecuteExportedQueries(dtsExport)
        Assert.StartsWith("Data of BR01 taken in at HDOF", strMsg)
        Assert.Equal("OPEN", Q("SELECT PARAM_VALUE FROM SndHoAccPeriod WHERE LOC_ID = 'BR01' AND YEAR_ID = '2026'").Rows(0)(0))
        ' Taking in the batch moves the end id to 1 and leaves a copy named from, to and batch
        ' number (BR01_HDOF_1.xml) in an Exchange folder next to the database file.
        Assert.Equal(1L, wsImport.GetEndID("HDOF"))
        Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(BusServices.Db.DatabaseFile), "Exchange", "BR01_HDOF_1.xml")))
        ' Sending the same batch again is refused, and the count of 1 shows that no second period
        ' row was added.
        Assert.Contains("taken in already", wsImport.ExecuteExportedQueries(dtsExport))
        Assert.Equal(1L, CLng(Q("SELECT COUNT(*) FROM SndHoAccPeriod WHERE LOC_ID = 'BR01'").Rows(0)(0)))
    End Sub

    ''' <summary>The service calls of FrmMDI's mnuImport handler, then FrmImport with its tags.</summary>
    <Fact>
    Public Sub ImportBringsHeadOfficesRowsToTheBranchByTag()
        Ui.Login()
        MakeBranch()
        Dim wsObj As New BusServices.WsExport.WsExport
        Dim wsImport As New BusServices.WsImport.WsImport
        Dim dtsImport As New DataSet
        ' The end id comes from the branch's side, so head office sends what the branch has not
        ' taken in yet. An empty return means success.
        Dim strMsg As String = wsImport.ImportData(gStrCompCode, gStrLocCode, "", dtsImport, wsObj.GetEndID(gStrLocCode))
        Assert.Equal("", strMsg)
        Assert.True(dtsImport.Tables(0).Rows.Count > 0)
        ' The branch has lost its user's rights; head office's batch brings them back.
        BusServices.Db.Execute("DELETE FROM SndHoUserRights WHERE LOC_ID = 'BR01'")
        Assert.StartsWith("Data of HDOF taken in at BR01", wsObj.ExecuteImportedQueries(dtsImport))
        Assert.Equal(1L, CLng(Q("SELECT COUNT(*) FROM SndHoUserRights WHERE LOC_ID = 'BR01' AND USER_ID = 'BRU'").Rows(0)(0)))
        ' ADM has one rights row per menu item, so the import restored all of them and not only
        ' the branch user's row.
        Assert.Equal(CLng(Q("SELECT COUNT(*) FROM SndHoMenu").Rows(0)(0)), CLng(Q("SELECT COUNT(*) FROM SndHoUserRights WHERE USER_ID = 'ADM'").Rows(0)(0)))

        Dim frm As New FrmImport
        frm.Show()
        Ui.Pump()
        ' The form shows the last imported tag, which is company, location and a five-digit
        ' number, and proposes the next one, 00002.
        Assert.Equal("C01HDOF00001", frm.txtLastImportedTag.Text)
        Assert.Equal("C01HDOF00002", frm.txtTagNo.Text)
        frm.btnImport.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Tag No C01HDOF00002"))
        ' Importing a tag that was already taken in is refused with its own message.
        frm.txtTagNo.Text = "C01HDOF00001"
        frm.btnImport.PerformClick()
        Ui.Pump()
        Assert.Contains("Tag No C01HDOF00001 has been imported already", Ui.Messages)
        Assert.Equal(2L, CLng(Q("SELECT COUNT(*) FROM SndDataExchange WHERE TO_LOC = 'BR01'").Rows(0)(0)))
        frm.Close()
    End Sub

End Class

' Drives the MIS and field-force forms: sales and field hierarchies, sales and MIS targets,
' employees, the attribute tree, the month-by-month employee and customer hierarchies, performance
' and doctor free limits. Tests seed extra rows through BusServices.Db, log in, and open each form
' with its menu item set before Show. They then fill combos, grids and dialogs and compare the
' rows saved, read back through Q, with what the form shows. Several forms only list data once
' their filters are picked in order and View is clicked, and the tests follow that order. Period
' ids such as 202604 come from the first year and month picked.
Imports System.Reflection
Imports CALDEMEX

''' <summary>MIS and field force: hierarchies, MIS attributes and employee tree, customers, targets, performance, doctor free limits, employees.</summary>
<Collection("UI")>
Public Class MisTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        ' Returns the first table of the data set produced by the query. The values fill the
        ' query's placeholders in order.
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

    Private Shared Sub Products()
        ' Two products for team L01, named AMOXY 500 and PARACET 650, which the target and MIS
        ' target grids list.
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME) VALUES ('C01', 'L01', 'P1', 'AMX', 'AMOXY 500'), ('C01', 'L01', 'P2', 'PCM', 'PARACET 650')")
    End Sub

    ''' <summary>The grid row of the product named (other areas' products are listed too).</summary>
    Private Shared Function RowOf(ByVal dg As DataGridView, ByVal strProdName As String) As DataGridViewRow
        ' Appending "" turns a null cell into an empty string before CStr. Single throws unless
        ' exactly one row carries the name.
        Return dg.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("PROD_NAME").Value & "") = strProdName)
    End Function

    Private Shared Function OpenMkth(ByVal strAttributeId As String, ByVal strCaption As String, ByVal strMnuItem As String) As frmMkthHierarchy
        Dim frm As New frmMkthHierarchy
        frm.gstrstrAttributeId = strAttributeId
        frm.Text = strCaption
        frm.strMnuItem = strMnuItem
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub SalesHierarchyTerritoriesAreAddedFoundAndEdited()
        Ui.Login()
        Dim frm As frmMkthHierarchy = OpenMkth("D", "Sales Hierarchy", "mnuSalesHeirarchy")
        Ui.Pick(frm.iCmbMKTH_ATTB_ID, "TERRITORY")
        ' Picking the territory level relabels the parent field as DM AREA.
        Assert.Equal("DM AREA", frm.LblMKTH_ANAL_PARENT.Text)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.iCmbMKTH_ANAL_PARENT, "PUNE DM")
        ' The code is typed in lower case and is stored upper-cased, as the query for T003 shows.
        frm.txtMKTH_ANAL_CODE.Text = "t003"
        frm.txtMKTH_ANAL_NAME.Text = "NASHIK"
        frm.ChkPool.Checked = True
        frm.txtNoofFso.Text = "3"
        frm.txtFreeValue.Text = "5000"
        frm.txtFreeLimitPer.Text = "2.5"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dtb As DataTable = Q("SELECT * FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'T003'")
        Assert.Equal(1, dtb.Rows.Count)
        Assert.Equal("NASHIK", dtb.Rows(0)("MKTH_ANAL_NAME"))
        ' The parent picked by name, PUNE DM, is stored as its id D01, and the checked pool box as
        ' Y.
        Assert.Equal("D01", dtb.Rows(0)("MKTH_ANAL_PARENT"))
        Assert.Equal("Y", dtb.Rows(0)("SMAN_POOL"))
        Assert.Equal(5000.0, CDbl(dtb.Rows(0)("FREE_LIMIT")))
        ' The list shows the three territories; the new one is edited.
        Assert.Equal(4, frm.fgrMktAnalysis.Rows)
        Dim intRow As Integer = 0
        For i As Integer = 1 To 3
            If frm.fgrMktAnalysis.TextMatrix(i, 1) = "T003" Then intRow = i
        Next
        ' Column 4 shows the parent by name.
        Assert.Equal("PUNE DM", frm.fgrMktAnalysis.TextMatrix(intRow, 4))
        DblClick(frm.fgrMktAnalysis, intRow, 2)
        frm.CmdEdit.PerformClick()
        frm.txtMKTH_ANAL_NAME.Text = "NASHIK ROAD"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("NASHIK ROAD", Q("SELECT MKTH_ANAL_NAME FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'T003'").Rows(0)(0))
        ' Editing the name leaves the parent unchanged.
        Assert.Equal("D01", Q("SELECT MKTH_ANAL_PARENT FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'T003'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FieldHierarchyNeedsCodeAndHQAndRefusesADuplicateCode()
        Ui.Login()
        Dim frm As frmMkthHierarchy = OpenMkth("M", "Field Hierarchy", "mnuFieldHeirarchy")
        Ui.Pick(frm.iCmbMKTH_ATTB_ID, "REGIONAL MANAGER")
        frm.CmdAdd.PerformClick()
        frm.txtMKTH_ANAL_NAME.Text = "WEST RSM"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A save with no code is refused.
        Assert.Contains("Enter Code", Ui.Messages)
        frm.txtMKTH_ANAL_CODE.Text = "R01"
        frm.txtContactno.Text = "9822000000"
        frm.txtEmail.Text = "rsm@caldemex.in"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The contact number is stored as PHONE_NO.
        Assert.Equal("9822000000", Q("SELECT PHONE_NO FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'R01'").Rows(0)(0))
        ' A field officer needs an HQ.
        Ui.Pick(frm.iCmbMKTH_ATTB_ID, "AREA MANAGER")
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.iCmbMKTH_ANAL_PARENT, "WEST RSM")
        frm.txtMKTH_ANAL_CODE.Text = "A01"
        frm.txtMKTH_ANAL_NAME.Text = "PUNE ABM"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.iCmbMKTH_ATTB_ID, "FIELD OFFICER")
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.iCmbMKTH_ANAL_PARENT, "PUNE ABM")
        frm.txtMKTH_ANAL_CODE.Text = "F10"
        frm.txtMKTH_ANAL_NAME.Text = "SUNIL JOSHI"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A field officer needs an HQ, so nothing is written until one is picked.
        Assert.Contains("Select HQ", Ui.Messages)
        Assert.Equal(0, Q("SELECT * FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'F10'").Rows.Count)
        Ui.Pick(frm.icmbHeadQuarters, "PUNE CITY")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dtb As DataTable = Q("SELECT HQ_ID, IS_ACTIVE FROM SndHoMkthAnalysis WHERE MKTH_ANAL_CODE = 'F10'")
        ' The HQ picked as PUNE CITY is stored as T001, and a new entry is active (Y).
        Assert.Equal("T001", dtb.Rows(0)("HQ_ID"))
        Assert.Equal("Y", dtb.Rows(0)("IS_ACTIVE"))
        ' The same code again in the field hierarchy.
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.iCmbMKTH_ANAL_PARENT, "PUNE ABM")
        frm.txtMKTH_ANAL_CODE.Text = "R01"
        frm.txtMKTH_ANAL_NAME.Text = "DUPLICATE"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' R01 already belongs to the regional manager, so the code is refused at another level of
        ' the same hierarchy.
        Assert.Contains("This code exist for this Hierarchy", Ui.Messages)
        Assert.Equal(0, Q("SELECT * FROM SndHoMkthAnalysis WHERE MKTH_ANAL_NAME = 'DUPLICATE'").Rows.Count)
        frm.Close()
    End Sub

    Private Shared Function OpenTarget() As FrmTarget
        Dim frm As New FrmTarget
        frm.strMnuItem = "mnuSalesTarget"
        frm.Text = "Sales Target"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub SalesTargetsAreSavedAndShownAgain()
        Ui.Login()
        Products()
        Dim frm As FrmTarget = OpenTarget()
        frm.btnView.PerformClick()
        Ui.Pump()
        ' View refuses to run without a territory.
        Assert.Contains("Select Territory", Ui.Messages)
        Ui.Pick(frm.icmbTerritoryCode, "T001")
        ' Picking the territory code fills in its name.
        Assert.Equal("PUNE CITY", frm.icmbTerritoryName.Text)
        Ui.Pick(frm.icmbYear, "2026-2027")
        frm.btnView.PerformClick()
        Ui.Pump()
        ' Every active product of the team, by name.
        Assert.Equal(Q("SELECT * FROM SndHoProduct WHERE LOB_ID = 'L01' AND IFNULL(ISACTIVE, 'Y') = 'Y'").Rows.Count, frm.dgList.Rows.Count)
        Assert.Equal("AMOXY 500", frm.dgList.Rows(0).Cells("PROD_NAME").Value)
        frm.CmdEdit.PerformClick()
        RowOf(frm.dgList, "AMOXY 500").Cells("APR").Value = 100
        RowOf(frm.dgList, "AMOXY 500").Cells("MAR").Value = 120
        RowOf(frm.dgList, "PARACET 650").Cells("MAY").Value = 40
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Target Saved Successfully", Ui.Messages)
        ' Months are numbered from April within the year: APR is M1 and MAR is M12. The year
        ' 2026-2027 is stored as YEAR_ID 2026.
        Dim dtb As DataTable = Q("SELECT M1, M12 FROM SndSalesTarget WHERE TERRITORY_ID = 'T001' AND YEAR_ID = '2026' AND PROD_ID = 'P1'")
        Assert.Equal(100.0, CDbl(dtb.Rows(0)("M1")))
        Assert.Equal(120.0, CDbl(dtb.Rows(0)("M12")))
        frm.Close()
        frm = OpenTarget()
        ' This time the territory is picked by name. The value saved for MAY is shown again.
        Ui.Pick(frm.icmbTerritoryName, "PUNE CITY")
        Ui.Pick(frm.icmbYear, "2026-2027")
        frm.btnView.PerformClick()
        Ui.Pump()
        Assert.Equal(40.0, CDbl(RowOf(frm.dgList, "PARACET 650").Cells("MAY").Value))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SaveAfterEditAndCancelDoesNotWipeTheTargets()
        Ui.Login()
        Products()
        Dim frm As FrmTarget = OpenTarget()
        Ui.Pick(frm.icmbTerritoryCode, "T001")
        Ui.Pick(frm.icmbYear, "2026-2027")
        frm.btnView.PerformClick()
        Ui.Pump()
        frm.CmdEdit.PerformClick()
        RowOf(frm.dgList, "AMOXY 500").Cells("APR").Value = 100
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Cancel, the same choice again and Save without View: nothing is sent.
        frm.CmdCancel.PerformClick()
        Ui.Pick(frm.icmbTerritoryCode, "T001")
        Ui.Pick(frm.icmbYear, "2026-2027")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(100.0, CDbl(Q("SELECT M1 FROM SndSalesTarget WHERE TERRITORY_ID = 'T001' AND YEAR_ID = '2026' AND PROD_ID = 'P1'").Rows(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MisTargetsAreSavedByTypeWithARate()
        Ui.Login()
        Products()
        Dim frm As New FrmMISTarget
        frm.strMnuItem = "mnuMIASalesTarget"
        frm.Text = "MIS Sales Target"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbTerritoryCode, "T002")
        Ui.Pick(frm.icmbYear, "2026-2027")
        frm.btnView.PerformClick()
        Ui.Pump()
        ' The MIS target form also needs a type before View runs.
        Assert.Contains("Select Type", Ui.Messages)
        Ui.Pick(frm.icmbType, "SECONDARY")
        frm.btnView.PerformClick()
        Ui.Pump()
        frm.CmdEdit.PerformClick()
        RowOf(frm.dgList, "PARACET 650").Cells("RATE").Value = 12.5
        RowOf(frm.dgList, "PARACET 650").Cells("JAN").Value = 200
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' SECONDARY is stored as TYPE_ID S. JAN, the tenth month counted from April, goes to M10,
        ' and the rate is stored per product.
        Dim dtb As DataTable = Q("SELECT RATE, M10 FROM SndMISTarget WHERE TERRITORY_ID = 'T002' AND TYPE_ID = 'S' AND PROD_ID = 'P2'")
        Assert.Equal(12.5, CDbl(dtb.Rows(0)("RATE")))
        Assert.Equal(200.0, CDbl(dtb.Rows(0)("M10")))
        ' No rows are written for the other type.
        Assert.Equal(0, Q("SELECT * FROM SndMISTarget WHERE TYPE_ID = 'P'").Rows.Count)
        frm.Close()
    End Sub

    Private Shared Function OpenEmployee() As frmEmployee
        Dim frm As New frmEmployee
        frm.strMnuItem = "mnuEmployee"
        frm.Text = "Employee Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Shared Sub AddEmployee(ByVal frm As frmEmployee, ByVal strCode As String, ByVal strName As String, ByVal strDesignation As String, ByVal strHQ As String)
        frm.CmdAdd.PerformClick()
        frm.txtCode.Text = strCode
        frm.txtName.Text = strName
        ' The designation and HQ are set by their names, with the first user role and a fixed
        ' joining date. Yes is set before Save for the prompt the save may raise.
        frm.cmbDesignation.Text = strDesignation
        frm.cmbUserRole.SelectedIndex = 0
        frm.cmbHQ.Text = strHQ
        frm.dtpDOJ.Value = New Date(2024, 6, 1)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub EmployeesAreAddedFoundAndEdited()
        Ui.Login()
        Dim frm As frmEmployee = OpenEmployee()
        AddEmployee(frm, "e01", "ASHOK RAO", "ZONAL MANAGER", "PUNE CITY")
        AddEmployee(frm, "E02", "MEERA NAIK", "AREA MANAGER", "MUMBAI WEST")
        ' The second employee gets EMP0002, so employee ids follow save order.
        Assert.Contains("Employee EMP0002 Saved Successfully", Ui.Messages)
        Dim dtb As DataTable = Q("SELECT * FROM SndHoEmployee WHERE EMP_CODE = 'E01'")
        Assert.Equal("ASHOK RAO", dtb.Rows(0)("EMP_NAME"))
        ' The lower-case code is stored as E01. ZONAL MANAGER becomes designation E1 and PUNE CITY
        ' becomes HQ T001.
        Assert.Equal("E1", dtb.Rows(0)("DESIGNATION_ID"))
        Assert.Equal("T001", dtb.Rows(0)("HQ_ID"))
        ' A blank name and a code in use are refused.
        frm.CmdAdd.PerformClick()
        frm.txtCode.Text = "E03"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A blank name is refused first. A code already held by another employee is refused next,
        ' and the table still has only the two employees.
        Assert.Contains("Enter Name", Ui.Messages)
        frm.txtCode.Text = "E01"
        frm.txtName.Text = "X"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("This code exist for another Employee", Ui.Messages)
        Assert.Equal(2L, CLng(Q("SELECT COUNT(*) FROM SndHoEmployee").Rows(0)(0)))
        ' Find and edit.
        Ui.Answer("No")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.txtName.Enabled = True
        frm.txtName.Text = "MEERA"
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgList.Rows.Count)
        ' Cell (column 1, row 0) of the single matching row is double-clicked to load the
        ' employee.
        Raise(frm.dgList, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        Assert.Equal("E02", frm.txtCode.Text)
        Assert.Equal("MUMBAI WEST", frm.cmbHQ.Text)
        frm.CmdEdit.PerformClick()
        frm.txtPhone.Text = "9000000001"
        frm.chkActive.Checked = False
        frm.CmdSave.PerformClick()
        Ui.Pump()
        dtb = Q("SELECT PHONE_NO, IS_ACTIVE FROM SndHoEmployee WHERE EMP_CODE = 'E02'")
        Assert.Equal("9000000001", dtb.Rows(0)("PHONE_NO"))
        ' The unticked active box is stored as N.
        Assert.Equal("N", dtb.Rows(0)("IS_ACTIVE"))
        frm.Close()
    End Sub

    Private Shared Function OpenHierarchy(ByVal strMnuItem As String, ByVal strType As String) As FrmHierarchy
        Dim frm As New FrmHierarchy
        frm.strMnuItem = strMnuItem
        frm.strType = strType
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub MisAttributesShowAsATreeAndANewLevelNeedsAParent()
        Ui.Login()
        Dim frm As FrmHierarchy = OpenHierarchy("mnuMISAttributes", "ATTB")
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' ZONAL MANAGER is the root, and MEDICAL REPRESENTATIVE sits two levels below it.
        Assert.Equal("ZONAL MANAGER", frm.tvwAttributes.Nodes(0).Text)
        Assert.Equal("MEDICAL REPRESENTATIVE", frm.tvwAttributes.Nodes(0).Nodes(0).Nodes(0).Text)
        frm.txtAttbName.Text = "TRAINEE"
        frm.cmdSave.PerformClick()
        Ui.Pump()
        ' A root attribute already exists, so a new level with no parent is refused and not
        ' written.
        Assert.Contains("Root Parent Attribute is already defined,Please select Parent Attribute", Ui.Messages)
        Assert.Equal(0, Q("SELECT * FROM SndMISAttribute WHERE MKTH_ATTB_NAME = 'TRAINEE'").Rows.Count)
        frm.txtAttbName.Text = "TRAINEE"
        frm.cmbParent.SelectedValue = "E3"
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Attribute Saved Successfully", Ui.Messages)
        Assert.Equal("E3", Q("SELECT MKTH_ATTB_PARENT FROM SndMISAttribute WHERE MKTH_ATTB_NAME = 'TRAINEE'").Rows(0)(0))
        ' After the save the tree is rebuilt, with TRAINEE under the node for parent E3.
        Assert.Equal("TRAINEE", frm.tvwAttributes.Nodes(0).Nodes(0).Nodes(0).Nodes(0).Text)
        frm.Close()
    End Sub

    Private Shared Sub Employees()
        ' EMP0001 (designation E1, HQ T001) and EMP0002 (E2, HQ T002), both active, with joining
        ' dates stored as yyyy-MM-dd.
        BusServices.Db.Execute("INSERT INTO SndHoEmployee (EMP_ID, COM_ID, LOB_ID, EMP_CODE, EMP_NAME, DESIGNATION_ID, USER_ROLE, DOJ, HQ_ID, IS_ACTIVE) VALUES " &
            "('EMP0001', 'C01', 'L01', 'E01', 'ASHOK RAO', 'E1', 'MGR', '2020-01-15', 'T001', 'Y'), ('EMP0002', 'C01', 'L01', 'E02', 'MEERA NAIK', 'E2', 'MGR', '2021-07-01', 'T002', 'Y')")
    End Sub

    ''' <summary>Right-clicks the node and picks Add; the dialog is filled and confirmed by a timer.</summary>
    Private Shared Sub AddOnNode(ByVal frm As FrmHierarchy, ByVal tvNode As TreeNode, ByVal fill As Action(Of FrmMarketingHierarchy))
        ' The right click selects the node the Add item then works on.
        Raise(frm.tvwHierarchy, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(tvNode, MouseButtons.Right, 1, 0, 0))
        ' If the Add item opens its dialog modally, PerformClick does not return until the dialog
        ' closes. Timer ticks still run in that dialog's message loop, so the tick fills the
        ' dialog and clicks OK from inside it.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As FrmMarketingHierarchy = Application.OpenForms.OfType(Of FrmMarketingHierarchy)().FirstOrDefault()
                                 ' Until the dialog is shown, each 100 ms tick does nothing.
                                 If dlg Is Nothing OrElse Not dlg.Visible Then Exit Sub
                                 tmr.Stop()
                                 fill(dlg)
                                 dlg.cmdOk.PerformClick()
                                 If dlg.Visible Then dlg.Close()
                             End Sub
        tmr.Start()
        frm.mnuAdd.PerformClick()
        ' Stopping again after PerformClick returns ends the timer even if no dialog ever
        ' appeared.
        tmr.Stop()
        Ui.Pump()
    End Sub

    ''' <summary>The employee hierarchy of the first year's first month viewed, with the two employees, and the offer to start it answered Yes.</summary>
    Private Shared Function ViewFirstMonthsHierarchy() As FrmHierarchy
        Ui.Login()
        Employees()
        Dim frm As FrmHierarchy = OpenHierarchy("mnuMISEmpHierarchy", "EMP")
        ' The year is picked and pumped first, since the month list is loaded for the chosen year
        ' before a month can be picked.
        frm.cmbYear.SelectedIndex = 0
        Ui.Pump()
        frm.cmbMonth.SelectedIndex = 0
        ' Yes accepts the offer to start a hierarchy for a month that has none.
        Ui.Answer("Yes")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub EmployeeHierarchyStartsFromTheEmployeesAndGrowsWithVacantPosts()
        Dim frm As FrmHierarchy = ViewFirstMonthsHierarchy()
        ' The messages are joined, so the check succeeds on a substring of any one of them.
        Assert.Contains("Hiearchy not defined for selected Period", String.Join("|", Ui.Messages))
        Assert.Equal(1, frm.tvwHierarchy.Nodes.Count)
        ' The single root is the E1 employee. The node text shows the name, code, joining date as
        ' dd/MM/yyyy (2020-01-15 becomes 15/01/2020), designation and HQ.
        Assert.StartsWith("ASHOK RAO / E01 / 15/01/2020 / (ZONAL MANAGER) / PUNE CITY", frm.tvwHierarchy.Nodes(0).Text)
        AddOnNode(frm, frm.tvwHierarchy.Nodes(0), Sub(dlg)
                                                      dlg.txtNoofPersons.Text = "2"
                                                      dlg.cmbReportingDesign.SelectedValue = "E2"
                                                      dlg.cmbReportingUserRole.SelectedValue = "MGR"
                                                  End Sub)
        Assert.Equal(2, frm.tvwHierarchy.Nodes(0).Nodes.Count)
        ' Two persons under designation E2 make two child nodes, named VACANT plus the designation
        ' name and a running number.
        Assert.StartsWith("VACANT AREA MANAGER1", frm.tvwHierarchy.Nodes(0).Nodes(0).Text)
        ' The first post goes to MEERA NAIK.
        AddOnNode(frm, frm.tvwHierarchy.Nodes(0).Nodes(0), Sub(dlg)
                                                               dlg.cmbEmployee.SelectedValue = "EMP0002"
                                                               dlg.cmbHQ.SelectedValue = "T002"
                                                           End Sub)
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Hierarchy Saved Successfully", Ui.Messages)
        ' ORDER BY ROWID returns the rows in the order the save inserted them.
        Dim dtb As DataTable = Q("SELECT MKTH_ANAL_ID, MKTH_ANAL_PARENT, MKTH_ATTB_ID, TERRITORY_ID, NO_OF_PERSON FROM SndMISEmpHierarchy WHERE PERIOD_ID = '202604' ORDER BY ROWID")
        Assert.Equal(3, dtb.Rows.Count)
        ' The root stores its person count, 2. The filled post becomes EMP0002 under EMP0001 with
        ' designation E2 and territory T002.
        Assert.Equal("EMP0001", dtb.Rows(0)("MKTH_ANAL_ID")) : Assert.Equal(2L, CLng(dtb.Rows(0)("NO_OF_PERSON")))
        Assert.Equal("EMP0002", dtb.Rows(1)("MKTH_ANAL_ID")) : Assert.Equal("EMP0001", dtb.Rows(1)("MKTH_ANAL_PARENT"))
        Assert.Equal("E2", dtb.Rows(1)("MKTH_ATTB_ID")) : Assert.Equal("T002", dtb.Rows(1)("TERRITORY_ID"))
        ' The post still vacant keeps the id V2EMP0001.
        Assert.Equal("V2EMP0001", dtb.Rows(2)("MKTH_ANAL_ID"))
        ' The next month starts from this one.
        frm.cmbMonth.SelectedIndex = 1
        Ui.Answer("No")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.True(frm.lblInformation.Visible)
        Assert.StartsWith("MEERA NAIK", frm.tvwHierarchy.Nodes(0).Nodes(0).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RaisingThePersonCountAgainAddsNewVacantPosts()
        Dim frm As FrmHierarchy = ViewFirstMonthsHierarchy()
        For Each strCount As String In {"2", "3"}
            AddOnNode(frm, frm.tvwHierarchy.Nodes(0), Sub(dlg)
                                                          dlg.txtNoofPersons.Text = strCount
                                                          dlg.cmbReportingDesign.SelectedValue = "E2"
                                                          dlg.cmbReportingUserRole.SelectedValue = "MGR"
                                                      End Sub)
        Next
        Assert.StartsWith("VACANT AREA MANAGER3", frm.tvwHierarchy.Nodes(0).Nodes(2).Text)
        frm.cmdSave.PerformClick()
        Ui.Pump()
        ' Raising the count from 2 to 3 adds one more vacant post, so three distinct V ids are
        ' saved rather than five.
        Assert.Equal(3L, CLng(Q("SELECT COUNT(DISTINCT MKTH_ANAL_ID) FROM SndMISEmpHierarchy WHERE MKTH_ANAL_ID LIKE 'V%'").Rows(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MisCustomersGetATerritoryForTheMonth()
        Ui.Login()
        ' Two customers (ACC_TYPE D) at location PNB1. The grid lists them by name, so C002 comes
        ' first.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('A1', 'C01', 'PNB1', 'C001', 'SHAH MEDICALS', 'D'), ('A2', 'C01', 'PNB1', 'C002', 'LIFE PHARMA', 'D')")
        Dim frm As New FrmMISCustomerHierarchy
        frm.strMnuItem = "mnuMISCustomer"
        frm.Text = "MIS Customer Hierarchy"
        frm.Show()
        Ui.Pump()
        frm.cmbYear.SelectedIndex = 0
        frm.cmbMonth.SelectedIndex = 0
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.dgList.Rows.Count)
        Assert.Equal("LIFE PHARMA", frm.dgList.Rows(0).Cells("ACC_NAME").Value)
        ' EDIT on the first row, then the territory in the drop-down over its cell.
        Raise(frm.dgList, "OnCellClick", New DataGridViewCellEventArgs(frm.dgList.Columns("EDIT").Index, 0))
        frm.dgList.CurrentCell = frm.dgList.Rows(0).Cells("MKTH_ANAL_NAME")
        Ui.Pump()
        Assert.True(frm.cmbTerritory.Visible)
        frm.cmbTerritory.SelectedValue = "T001"
        ' Picking T001 writes its name into the cell.
        Assert.Equal("PUNE CITY", frm.dgList.Rows(0).Cells("MKTH_ANAL_NAME").Value)
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Dim dtb As DataTable = Q("SELECT ACC_CODE, MKTH_ANAL_ID FROM SndMISCustHierarchy WHERE PERIOD_ID = '202604'")
        ' Only the edited customer is saved for period 202604.
        Assert.Equal(1, dtb.Rows.Count)
        Assert.Equal("C002", dtb.Rows(0)("ACC_CODE"))
        Assert.Equal("T001", dtb.Rows(0)("MKTH_ANAL_ID"))
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' Viewing again reads the saved territory back into the grid.
        Assert.Equal("PUNE CITY", frm.dgList.Rows(0).Cells("MKTH_ANAL_NAME").Value)
        frm.Close()
    End Sub

    ''' <summary>Logged in, the two employees made, and Performance opened from its menu.</summary>
    Private Shared Function OpenPerformanceWithEmployees() As FrmPerformance
        Ui.Login()
        Employees()
        Dim frm As New FrmPerformance
        ' This form is opened with the menu item name mnuDueDate.
        frm.strMnuItem = "mnuDueDate"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub PerformanceOfTheHQEmployeesIsSavedForTheMonth()
        Dim frm As FrmPerformance = OpenPerformanceWithEmployees()
        Ui.Pick(frm.cmbLOB, "PHARMA")
        Ui.Pick(frm.cmbYear, "2026-2027")
        Ui.Pick(frm.cmbMonth, "APR-2026")
        frm.btnView.PerformClick()
        Ui.Pump()
        ' View refuses to run without a zone.
        Assert.Contains("Select Zone Code!!!", Ui.Messages)
        Ui.Pick(frm.cmbZoneCode, "Z01")
        ' Picking the zone code fills in its name.
        Assert.Equal("WEST ZONE", frm.cmbZoneName.Text)
        Ui.Pick(frm.cmbHQCode, "T001")
        frm.btnView.PerformClick()
        Ui.Pump()
        ' Only the employee whose HQ is T001 is listed. The other employee's HQ is T002.
        Assert.Equal(1, frm.dgDetails.Rows.Count)
        Assert.Equal("ASHOK RAO", frm.dgDetails.Rows(0).Cells("EMPLOYEE_NAME").Value)
        Assert.Equal("WEST ZONE", frm.dgDetails.Rows(0).Cells("ZONE_NAME").Value)
        frm.CmdEdit.PerformClick()
        frm.dgDetails.Rows(0).Cells("NET_VALUE").Value = 45000
        frm.dgDetails.Rows(0).Cells("TARGET_VALUE").Value = 50000
        frm.dgDetails.Rows(0).Cells("ACH").Value = 90
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Performance Saved Successfully", Ui.Messages)
        ' The figures are stored per employee for period 202604 (APR-2026), together with the HQ
        ' code.
        Dim dtb As DataTable = Q("SELECT NET_VALUE, TARGET_VALUE, ACH, HQ_CODE FROM SndPerformance WHERE EMPLOYEE_ID = 'EMP0001' AND PERIOD_ID = '202604'")
        Assert.Equal(45000.0, CDbl(dtb.Rows(0)("NET_VALUE")))
        Assert.Equal(50000.0, CDbl(dtb.Rows(0)("TARGET_VALUE")))
        Assert.Equal("T001", dtb.Rows(0)("HQ_CODE"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PerformanceMonthsLoadWhenTheDivisionIsPickedAfterTheYear()
        Dim frm As FrmPerformance = OpenPerformanceWithEmployees()
        ' The year is picked before the division here. The months must still load, so APR-2026 can
        ' be picked.
        Ui.Pick(frm.cmbYear, "2026-2027")
        Ui.Pick(frm.cmbLOB, "PHARMA")
        Ui.Pick(frm.cmbMonth, "APR-2026")
        Ui.Pick(frm.cmbZoneCode, "Z01")
        Ui.Pick(frm.cmbHQCode, "T001")
        frm.btnView.PerformClick()
        Ui.Pump()
        Assert.Equal("ASHOK RAO", frm.dgDetails.Rows(0).Cells("EMPLOYEE_NAME").Value)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PerformanceWorksOutAchFromTypedFiguresAndSavesTwoMonthsInOneWindow()
        Ui.Login()
        Employees()
        ' Both employees are moved to HQ T001, so the grid has two rows.
        Exec("UPDATE SndHoEmployee SET HQ_ID = 'T001'")
        Dim frm As New FrmPerformance
        frm.strMnuItem = "mnuDueDate"
        frm.Show()
        Ui.Pump()
        ' A figure typed into the cell's editor and ended with Enter, as a user does.
        Dim TypeIn = Sub(intRow As Integer, strCol As String, strText As String)
                         Ui.TypeInCell(frm.dgDetails, intRow, strCol, strText)
                         frm.dgDetails.EndEdit()
                     End Sub
        For Each strMonth As String In {"APR-2026", "MAY-2026"}
            Ui.Pick(frm.cmbLOB, "PHARMA")
            Ui.Pick(frm.cmbYear, "2026-2027")
            Ui.Pick(frm.cmbMonth, strMonth)
            Ui.Pick(frm.cmbZoneCode, "Z01")
            Ui.Pick(frm.cmbHQCode, "T001")
            frm.btnView.PerformClick()
            frm.CmdEdit.PerformClick()
            ' ACH is worked out from the typed figures as net over target times 100. Row 0 gives
            ' 560 / 700 × 100 = 80, and row 1 gives 920 / 800 × 100 = 115.
            TypeIn(0, "TARGET_VALUE", "700") : TypeIn(0, "NET_VALUE", "560") : TypeIn(1, "TARGET_VALUE", "800") : TypeIn(1, "NET_VALUE", "920")
            Assert.Equal(80.0, CDbl(frm.dgDetails("ACH", 0).Value))
            frm.CmdSave.PerformClick()
            Ui.Pump()
            ' Paint renders the grid after the save, before the next month is viewed in the same
            ' window.
            Ui.Paint(frm.dgDetails)
        Next
        Assert.Equal(2, Ui.Messages.Where(Function(m) m = "Performance Saved Successfully").Count())
        ' Two months of two employees, ordered by period then employee, give 80, 115, 80, 115.
        Assert.Equal({80.0, 115.0, 80.0, 115.0}, Q("SELECT ACH FROM SndPerformance ORDER BY PERIOD_ID, EMPLOYEE_ID").Rows.Cast(Of DataRow)().Select(Function(r) CDbl(r(0))))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DoctorFreeLimitsAreSavedPerTeamAndLocation()
        Ui.Login()
        BusServices.Db.Execute("INSERT INTO SndInstitution (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, STATUS) VALUES ('DR1', 'C01', 'PNB1', 'D001', 'DR. KULKARNI', 'Y'), ('DR2', 'C01', 'PNB1', 'D002', 'DR. MEHTA', 'Y')")
        Dim frm As New FrmDoctorFreeLimit
        frm.strMnuItem = "mnuDoctorFreeLimit"
        frm.Text = "Doctor Free Value Limit Master"
        frm.Show()
        Ui.Pump()
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' View refuses to run without a team.
        Assert.Contains("Select Team", Ui.Messages)
        frm.cmbTeam.SelectedValue = "L01"
        ' The Validated event of the team combo fills in the DM for team L01.
        Raise(frm.cmbTeam, "OnValidated")
        Assert.Equal("PUNE DM", frm.cmbDM.Text)
        frm.cmbLocation.SelectedValue = "PNB1"
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' Both doctors at PNB1 are listed. Row 1 is DR2, whose limit is set.
        Assert.Equal(2, frm.dgvDetails.Rows.Count)
        frm.CmdEdit.PerformClick()
        frm.dgvDetails.Rows(1).Cells("FREE_LIMIT").Value = 2500
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Doctor Free Limit Saved Successfully", Ui.Messages)
        Assert.Equal(2500.0, CDbl(Q("SELECT FREE_LIMIT FROM SndDoctorFreeLimit WHERE ACC_ID = 'DR2' AND LOB_ID = 'L01' AND LOC_ID = 'PNB1'").Rows(0)(0)))
        ' The team and location are set again and View is clicked, so the saved limit is read back
        ' from the table.
        frm.cmbTeam.SelectedValue = "L01"
        frm.cmbLocation.SelectedValue = "PNB1"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(2500.0, CDbl(frm.dgvDetails.Rows(1).Cells("FREE_LIMIT").Value))
        frm.Close()
    End Sub

End Class

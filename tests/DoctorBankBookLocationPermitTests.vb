' Drives four master forms (doctors, bank books, locations and road permits) through add, find,
' open, edit and, where the form has it, delete, then reads their tables back through Q. Each
' region has an Open helper that logs in and shows the form with its menu item. Each also has an
' Add or Fill helper that presses Add, sets the fields and answers Yes. The Add helpers also click
' Save, while FillLocation stops short so the test can add slab rows first. Flex grid row counts
' include the header row, so 3 means two hits. Refused saves are checked by exact message text and
' by row counts that do not change.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Masters: doctors, bank books, road permits and locations, driven as FrmMDI opens them.</summary>
<Collection("UI")>
Public Class DoctorBankBookLocationPermitTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Passes objValues to GetDataSet as the values for the ? placeholders in strSql and returns
    ''' the first table of the result.
    ''' </summary>
    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

#Region "Doctor"

    Private Function OpenDoctor() As frmDoctor
        Ui.Login()
        ' Two customer accounts at HDOF are inserted before the form opens, so cmdGetCustomers has
        ' them to list. APOLLO PHARMACY is CU1.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('CU1', 'C01', 'HDOF', 'C001', 'APOLLO PHARMACY', 'D'), ('CU2', 'C01', 'HDOF', 'C002', 'CITY MEDICALS', 'D')")
        Dim Obj As New frmDoctor
        Obj.strMnuItem = "mnuDoctor"
        Obj.Text = "Doctor Master"
        Obj.Show()
        Ui.Pump()
        ' Picking HEAD OFFICE is what gives each saved doctor LOC_ID HDOF.
        Ui.Pick(Obj.CmbLocation, "HEAD OFFICE")
        Return Obj
    End Function

    Private Sub AddDoctor(ByVal frm As frmDoctor, ByVal strCode As String, ByVal strName As String, ByVal strCity As String, ByVal strCustomer As String)
        frm.CmdAdd.PerformClick()
        ' Customers are loaded after Add and before the pick. An empty strCustomer leaves none
        ' chosen, which saves CUST_ID as NULL.
        frm.cmdGetCustomers.PerformClick()
        If strCustomer <> "" Then Ui.Pick(frm.CmbCustomer, strCustomer)
        frm.txtCode.Text = strCode
        frm.txtName.Text = strName
        frm.txtAddress1.Text = "1 Hospital Road"
        frm.txtCity.Text = strCity
        frm.txtPin.Text = "411002"
        frm.txtPhone.Text = "020-555"
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub DoctorMasterAddsFindsEditsAndDeletesDoctors()
        Dim frm As frmDoctor = OpenDoctor()
        AddDoctor(frm, "D01", "DR MEHTA", "PUNE", "APOLLO PHARMACY")
        AddDoctor(frm, "D02", "DR RAO", "MUMBAI", "")
        Dim dt As DataTable = Q("SELECT ACC_CODE, ACC_NAME, CITY, CUST_ID, STATE_ID, STATUS, LOC_ID FROM SndInstitution ORDER BY ACC_CODE")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("DR MEHTA", dt.Rows(0)("ACC_NAME"))
        Assert.Equal("CU1", dt.Rows(0)("CUST_ID"))
        ' The picked state MAHARASHTRA is stored as MH.
        Assert.Equal("MH", dt.Rows(0)("STATE_ID"))
        Assert.Equal("HDOF", dt.Rows(1)("LOC_ID"))
        Assert.True(IsDBNull(dt.Rows(1)("CUST_ID")))

        ' Find all, open the first one, change its city and save.
        frm.CmdFind.PerformClick()
        ' Find with no criteria gives a header plus two doctors, with the name in column 3.
        ' DblClick(grid, row, column) opens row 1.
        Assert.Equal(3, frm.flxDoctorList.Rows)
        Assert.Equal("DR MEHTA", frm.flxDoctorList.TextMatrix(1, 3))
        DblClick(frm.flxDoctorList, 1, 2)
        Assert.Equal("D01", frm.txtCode.Text)
        Assert.Equal("APOLLO PHARMACY", frm.CmbCustomer.Text)
        frm.CmdEdit.PerformClick()
        frm.txtCity.Text = "NASHIK"
        frm.CmdSave.PerformClick()
        ' The edit saved in place: the stored CITY of D01 is now NASHIK.
        Assert.Equal("NASHIK", Q("SELECT CITY FROM SndInstitution WHERE ACC_CODE = 'D01'").Rows(0)(0))

        ' Find by code, delete: the doctor is marked inactive.
        frm.txtCode.Text = "D02"
        frm.CmdFind.PerformClick()
        ' Searching by code D02 leaves a header plus one row.
        Assert.Equal(2, frm.flxDoctorList.Rows)
        DblClick(frm.flxDoctorList, 1, 2)
        frm.CmdFind.PerformClick()
        frm.CmdDelete.PerformClick()
        ' Delete keeps the row and sets its STATUS to N.
        Assert.Equal("N", Q("SELECT STATUS FROM SndInstitution WHERE ACC_CODE = 'D02'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DoctorWithoutAPinOrADuplicateCodeIsNotSaved()
        Dim frm As frmDoctor = OpenDoctor()
        ' This entry is typed by hand so it has no pin. The message is matched with its trailing
        ' space, and no row is written.
        frm.CmdAdd.PerformClick()
        frm.txtCode.Text = "D01"
        frm.txtName.Text = "DR MEHTA"
        frm.txtCity.Text = "PUNE"
        frm.txtAddress1.Text = "1 Road"
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("Please enter a Pin ", Ui.Messages)
        Assert.Equal(0, Q("SELECT * FROM SndInstitution").Rows.Count)

        ' AddDoctor presses Add again, replacing the refused entry. The second D01 is then
        ' refused, so only one row remains.
        AddDoctor(frm, "D01", "DR MEHTA", "PUNE", "")
        AddDoctor(frm, "D01", "DR OTHER", "PUNE", "")
        Assert.Contains("Doctor code D01 already exists", Ui.Messages)
        Assert.Equal(1, Q("SELECT * FROM SndInstitution").Rows.Count)
        frm.Close()
    End Sub

#End Region

#Region "Bank book"

    Private Function OpenBankBook() As FrmBankBook
        Ui.Login()
        Dim Obj As New FrmBankBook
        Obj.strMnuItem = "mnuBankBook"
        Obj.Text = "Bank Book Master"
        Obj.Show()
        Ui.Pump()
        Return Obj
    End Function

    ''' <summary>
    ''' An empty strType leaves the account type unpicked.
    ''' </summary>
    Private Sub AddBankBook(ByVal frm As FrmBankBook, ByVal strCode As String, ByVal strName As String, ByVal strType As String, ByVal strAccountNo As String)
        frm.CmdAdd.PerformClick()
        frm.txtCode.Text = strCode
        frm.txtName.Text = strName
        If strType <> "" Then Ui.Pick(frm.cmbBankAccountType, strType)
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.txtAccountNo.Text = strAccountNo
        frm.txtBANKADD1.Text = "MG Road"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub BankBookMasterAddsFindsAndEditsBankBooks()
        Dim frm As FrmBankBook = OpenBankBook()
        AddBankBook(frm, "HDFC01", "HDFC BANK", "Current", "5010001")
        AddBankBook(frm, "SBI01", "STATE BANK OF INDIA", "Savings", "3020002")
        Assert.Contains("Bank Book HDFC01 saved", Ui.Messages)
        ' Joins each bank book to its SndAccounts row by ACC_ID. The bank book is stored with
        ' CASHBANK B and its account with ACC_TYPE G.
        Dim dt As DataTable = Q("SELECT B.BANK_ACC, B.BANKNAME, B.BANKACCOUNTTYPE, B.BANKACCOUNT, B.LOC_ID, B.CASHBANK, A.ACC_NAME, A.ACC_TYPE FROM SndCashBank B JOIN SndAccounts A ON A.ACC_ID = B.ACC_ID ORDER BY B.BANK_ACC")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("HDFC BANK", dt.Rows(0)("BANKNAME"))
        Assert.Equal("Current", dt.Rows(0)("BANKACCOUNTTYPE"))
        Assert.Equal("5010001", dt.Rows(0)("BANKACCOUNT"))
        Assert.Equal("HDOF", dt.Rows(0)("LOC_ID"))
        Assert.Equal("B", dt.Rows(0)("CASHBANK"))
        Assert.Equal("G", dt.Rows(0)("ACC_TYPE"))
        Assert.Equal("Savings", dt.Rows(1)("BANKACCOUNTTYPE"))

        ' Find the location's bank books, open HDFC and change its name.
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.CmdFind.PerformClick()
        Assert.Equal(3, frm.flxBankBookList.Rows)
        Assert.Equal("HDFC01", frm.flxBankBookList.get_TextMatrix(1, 1))
        DblClick(frm.flxBankBookList, 1, 1)
        Assert.Equal("HDFC BANK", frm.txtName.Text)
        Assert.Equal("5010001", frm.txtAccountNo.Text)
        frm.CmdEdit.PerformClick()
        frm.txtName.Text = "HDFC BANK LTD"
        frm.CmdSave.PerformClick()
        Assert.Equal("HDFC BANK LTD", Q("SELECT BANKNAME FROM SndCashBank WHERE BANK_ACC = 'HDFC01'").Rows(0)(0))

        ' Find by name part.
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        ' A part of the name is enough: STATE finds only SBI01.
        frm.txtName.Text = "STATE"
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxBankBookList.Rows)
        Assert.Equal("SBI01", frm.flxBankBookList.get_TextMatrix(1, 1))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BankBookWithoutANameOrWithAUsedCodeIsNotSaved()
        Dim frm As FrmBankBook = OpenBankBook()
        ' A blank name is refused. The form stays in add mode, so the name is given next and the
        ' type cleared with SelectedIndex -1 to reach the type check.
        AddBankBook(frm, "HDFC01", "", "Current", "1")
        Assert.Contains("Name is missing", Ui.Messages)
        ' Still adding: give the name, take the type away.
        frm.txtName.Text = "HDFC BANK"
        frm.cmbBankAccountType.SelectedIndex = -1
        frm.CmdSave.PerformClick()
        Assert.Contains("Bank Account Type is missing", Ui.Messages)
        ' Cancel discards the refused entry, so no SndCashBank row exists before the valid add.
        frm.CmdCancel.PerformClick()
        Assert.Equal(0, Q("SELECT * FROM SndCashBank").Rows.Count)
        AddBankBook(frm, "HDFC01", "HDFC BANK", "Current", "1")
        ' A second HDFC01 under another name is refused, leaving one row.
        AddBankBook(frm, "HDFC01", "ANOTHER BANK", "Current", "2")
        Assert.Contains("Entered Bank Code already exists.", Ui.Messages)
        Assert.Equal(1, Q("SELECT * FROM SndCashBank").Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BankBookEditWithoutANameIsNotSaved()
        Dim frm As FrmBankBook = OpenBankBook()
        AddBankBook(frm, "HDFC01", "HDFC BANK", "Current", "5010001")
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.CmdFind.PerformClick()
        DblClick(frm.flxBankBookList, 1, 1)
        frm.CmdEdit.PerformClick()
        ' A blank name on edit is refused, and the stored BANKNAME keeps its earlier value.
        frm.txtName.Text = ""
        frm.CmdSave.PerformClick()
        Assert.Contains("Name is missing", Ui.Messages)
        Assert.Equal("HDFC BANK", Q("SELECT BANKNAME FROM SndCashBank WHERE BANK_ACC = 'HDFC01'").Rows(0)(0))
        frm.Close()
    End Sub

#End Region

#Region "Location"

    Private Function OpenLocation() As FrmLocation
        Ui.Login()
        Dim frm As New FrmLocation
        frm.strMnuItem = "mnuLocation"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' Sets every field and answers Yes but leaves Save to the caller, which can add slab rows
    ''' first.
    ''' </summary>
    Private Sub FillLocation(ByVal frm As FrmLocation, ByVal strId As String, ByVal strName As String, ByVal strCity As String)
        frm.cmdAdd.PerformClick()
        frm.txtLoc_ID.Text = strId
        frm.txtLoc_Name.Text = strName
        Ui.Pick(frm.cmbLocationType, "DEPOT")
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        frm.txtLOC_ADD1.Text = "5 Station Road"
        frm.txtLOC_CITY.Text = strCity
        frm.txtLOC_PIN.Text = "411005"
        frm.txtBusinessContactPerson.Text = "MR JOSHI"
        frm.txtLOC_ADD1_D.Text = "Godown 7, MIDC"
        frm.txtLOC_CITY_D.Text = strCity
        Ui.Pick(frm.cmbState_D, "MAHARASHTRA")
        frm.txtLOC_LST.Text = "LST-" & strId
        frm.txtLOC_CST.Text = "CST-" & strId
        frm.txtLOC_DLN1.Text = "DL-" & strId
        frm.txtInsuranceNo.Text = "POL-" & strId
        frm.txtInsValue.Text = "500000"
        ' Fixed insurance dates. VALID_UPTO is read back as the same Date value.
        frm.DtpInsDate.Value = New Date(2026, 4, 1)
        frm.DtpInsDate.Checked = True
        frm.DtpValidUptoDate.Value = New Date(2027, 3, 31)
        frm.DtpValidUptoDate.Checked = True
        ' The start date is only checked, so it keeps the picker's current value.
        frm.DtpLOC_START_DT.Checked = True
        Ui.Answer("Yes")
    End Sub

    <Fact>
    Public Sub LocationMasterAddsFindsAndEditsLocations()
        Dim frm As FrmLocation = OpenLocation()
        FillLocation(frm, "PUN1", "PUNE DEPOT", "PUNE")
        ' One slab row, with Nothing in its first cell and then 1, 100000 and 1.5. The 1.5 comes
        ' back as COMMISSION_PC.
        frm.dgSlab.Rows.Add(Nothing, "1", "100000", "1.5")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        FillLocation(frm, "NSK1", "NASHIK DEPOT", "NASHIK")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.True(Ui.Messages.Contains("Location PUN1 saved."), String.Join(" | ", Ui.Messages))
        Dim dt As DataTable = Q("SELECT LOC_NAME, LOC_TYPE_ID, LOC_STATE, LOC_CITY, LOC_LST, LOC_DLN1, INSURANCE_NO, INS_DATE, VALID_UPTO, LOC_ACC_ID FROM SndHoLocation WHERE LOC_ID = 'PUN1'")
        Assert.Equal("PUNE DEPOT", dt.Rows(0)("LOC_NAME"))
        ' DEPOT is stored as LOC_TYPE_ID D and MAHARASHTRA as MH.
        Assert.Equal("D", dt.Rows(0)("LOC_TYPE_ID"))
        Assert.Equal("MH", dt.Rows(0)("LOC_STATE"))
        Assert.Equal("DL-PUN1", dt.Rows(0)("LOC_DLN1"))
        Assert.Equal(New Date(2027, 3, 31), dt.Rows(0)("VALID_UPTO"))
        Assert.Equal(1, Q("SELECT COM_ID FROM SndHoLocCompany WHERE LOC_ID = 'PUN1' AND COM_ID = 'C01'").Rows.Count)
        ' The address typed in the _D fields is stored under account 'L' & id, here LPUN1, with
        ' ACC_ADDR_ID 'D'.
        Assert.Equal("Godown 7, MIDC", Q("SELECT ADD1 FROM SndHoLocAddress WHERE ACC_ID = 'LPUN1' AND ACC_ADDR_ID = 'D'").Rows(0)(0))
        Assert.Equal(1.5, CDbl(Q("SELECT COMMISSION_PC FROM SndHoLocCommission WHERE LOC_ID = 'PUN1'").Rows(0)(0)))
        Assert.Equal(2, Q("SELECT * FROM SndHoLocation WHERE LOC_ID IN ('PUN1', 'NSK1')").Rows.Count)

        ' Find by name, open it, change the city.
        frm.txtLoc_Name.Text = "PUNE"
        frm.cmdFind.PerformClick()
        Dim intRow As Integer = -1     ' other locations named PUNE… may be listed too
        ' Keeps the index of the last row whose id is PUN1. If none matches, it stays at -1 and
        ' the next assert fails.
        For i As Integer = 0 To frm.dglist.Rows.Count - 1
            If CStr(frm.dglist.Rows(i).Cells("txtLocId").Value & "") = "PUN1" Then intRow = i
        Next
        Assert.True(intRow >= 0)
        ' The name filter PUNE must leave NSK1 out.
        Assert.DoesNotContain(frm.dglist.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("txtLocId").Value & "") = "NSK1")
        ' Setting CurrentCell chooses the row that the double-click opens.
        frm.dglist.CurrentCell = frm.dglist.Rows(intRow).Cells("txtLocName")
        DoubleClick(frm.dglist)
        Assert.Equal("PUNE DEPOT", frm.txtLoc_Name.Text)
        Assert.Equal("Godown 7, MIDC", frm.txtLOC_ADD1_D.Text)
        Assert.Equal("MR JOSHI", frm.txtBusinessContactPerson.Text)
        Assert.Equal("DEPOT", frm.cmbLocationType.Text)
        frm.CmdEdit.PerformClick()
        frm.txtLOC_CITY.Text = "PIMPRI"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Equal("PIMPRI", Q("SELECT LOC_CITY FROM SndHoLocation WHERE LOC_ID = 'PUN1'").Rows(0)(0))
        ' The city edit leaves the name untouched.
        Assert.Equal("PUNE DEPOT", Q("SELECT LOC_NAME FROM SndHoLocation WHERE LOC_ID = 'PUN1'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub LocationWithoutANameOrAFourCharacterIdOrWithAUsedIdIsNotSaved()
        Dim frm As FrmLocation = OpenLocation()
        ' A new database already holds locations, HDOF among them, so the count before is the
        ' baseline.
        Dim intBefore As Integer = Q("SELECT * FROM SndHoLocation").Rows.Count
        ' The same add is refused three ways in turn: no name, then a 3-character id (PUN), then
        ' the existing id HDOF.
        FillLocation(frm, "PUN1", "", "PUNE")
        frm.CmdSave.PerformClick()
        Assert.Contains("Enter Location Name.", Ui.Messages)
        frm.txtLoc_Name.Text = "PUNE DEPOT"
        frm.txtLoc_ID.Text = "PUN"
        frm.CmdSave.PerformClick()
        Assert.Contains("The Location ID should be of 4 characters", Ui.Messages)
        frm.txtLoc_ID.Text = "HDOF"
        frm.CmdSave.PerformClick()
        Assert.Contains("Location Code HDOF already exists.", Ui.Messages)
        ' HDOF's stored name is still HEAD OFFICE, so the refused save did not overwrite it.
        Assert.Equal("HEAD OFFICE", Q("SELECT LOC_NAME FROM SndHoLocation WHERE LOC_ID = 'HDOF'").Rows(0)(0))
        Assert.Equal(intBefore, Q("SELECT * FROM SndHoLocation").Rows.Count)
        frm.Close()
    End Sub

#End Region

#Region "Road permit"

    Private Function OpenRoadPermit() As frmRoadPermit
        Ui.Login()
        Dim frm As New frmRoadPermit
        frm.strMnuItem = "mnuRoadPermit"
        frm.Text = "Road Permit Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Sub AddRoadPermit(ByVal frm As frmRoadPermit, ByVal strPermitNo As String, ByVal strState As String)
        frm.CmdAdd.PerformClick()
        frm.txtPermitNo.Text = strPermitNo
        If strState <> "" Then Ui.Pick(frm.cmbState, strState)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
    End Sub

    <Fact>
    Public Sub RoadPermitMasterAddsFindsEditsAndDeletesPermits()
        ' INSERT OR IGNORE adds KA only if it is absent, so KARNATAKA can be picked either way.
        BusServices.Db.Execute("INSERT OR IGNORE INTO SndHoState (STATE_ID, STATE_NAME, COM_ID) VALUES ('KA', 'KARNATAKA', 'C01')")
        Dim frm As frmRoadPermit = OpenRoadPermit()
        AddRoadPermit(frm, "RP-1001", "MAHARASHTRA")
        AddRoadPermit(frm, "RP-1002", "KARNATAKA")
        AddRoadPermit(frm, "KA-77", "KARNATAKA")
        ' Ordered by PermitNumber, KA-77 sorts before the RP numbers. Row 1 is then RP-1001, at
        ' HDOF with MH.
        Dim dt As DataTable = Q("SELECT PermitNumber, STATE_ID, IS_ACTIVE, LOC_ID FROM SndRoadPermit ORDER BY PermitNumber")
        Assert.Equal(3, dt.Rows.Count)
        Assert.Equal("KA-77", dt.Rows(0)("PermitNumber"))
        Assert.Equal("KA", dt.Rows(0)("STATE_ID"))
        Assert.Equal("HDOF", dt.Rows(1)("LOC_ID"))
        Assert.Equal("MH", dt.Rows(1)("STATE_ID"))

        ' Find the RP permits, open the second, make it inactive for Maharashtra.
        frm.txtPermitNo.Text = "RP"
        frm.CmdFind.PerformClick()
        ' RP matches a header plus two permits, with RP-1002 in row 2, column 2.
        Assert.Equal(3, frm.flxList.Rows)
        Assert.Equal("RP-1002", frm.flxList.TextMatrix(2, 2))
        DblClick(frm.flxList, 2, 2)
        Assert.Equal("KARNATAKA", frm.cmbState.Text)
        frm.CmdEdit.PerformClick()
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        frm.chkActive.Checked = False
        frm.CmdSave.PerformClick()
        dt = Q("SELECT STATE_ID, IS_ACTIVE FROM SndRoadPermit WHERE PermitNumber = 'RP-1002'")
        Assert.Equal("MH", dt.Rows(0)("STATE_ID"))
        ' The edit moved RP-1002 to MH and saved it inactive as N.
        Assert.Equal("N", dt.Rows(0)("IS_ACTIVE"))

        ' Find by state, delete the first.
        Ui.Pick(frm.cmbState, "KARNATAKA")
        frm.CmdFind.PerformClick()
        ' With RP-1002 moved to MH, KARNATAKA now lists a header plus KA-77 alone.
        Assert.Equal(2, frm.flxList.Rows)
        DblClick(frm.flxList, 1, 2)
        frm.CmdDelete.PerformClick()
        ' Unlike the doctor master, delete here removes the row, and two permits remain.
        Assert.Equal(0, Q("SELECT * FROM SndRoadPermit WHERE PermitNumber = 'KA-77'").Rows.Count)
        Assert.Equal(2, Q("SELECT * FROM SndRoadPermit").Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RoadPermitWithoutANumberOrStateOrTwiceIsNotSaved()
        Dim frm As frmRoadPermit = OpenRoadPermit()
        AddRoadPermit(frm, "", "MAHARASHTRA")
        Assert.Contains("Please enter the Permit Number", Ui.Messages)
        ' Cancel drops each refused entry, so no row exists before the valid add.
        frm.CmdCancel.PerformClick()
        AddRoadPermit(frm, "RP-1", "")
        Assert.Contains("Please select State", Ui.Messages)
        frm.CmdCancel.PerformClick()
        Assert.Equal(0, Q("SELECT * FROM SndRoadPermit").Rows.Count)
        AddRoadPermit(frm, "RP-1", "MAHARASHTRA")
        AddRoadPermit(frm, "RP-1", "MAHARASHTRA")
        ' The same permit number for the same state is refused the second time, leaving one row.
        Assert.Contains("Road Permit RP-1 already exists", Ui.Messages)
        Assert.Equal(1, Q("SELECT * FROM SndRoadPermit").Rows.Count)
        frm.Close()
    End Sub

#End Region

End Class

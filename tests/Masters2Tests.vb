Imports System.Reflection
Imports CALDEMEX

''' <summary>Masters II: doctors, bank books, road permits and locations, driven as FrmMDI opens them.</summary>
<Collection("UI")>
Public Class Masters2Tests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

    ''' <summary>A user's double-click on a cell of the grid.</summary>
    Private Shared Sub DblClick(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        Dim t As Type = GetType(AxMSFlexGridLib.AxMSFlexGridBase)
        t.GetField("m_mouseRow", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intRow)
        t.GetField("m_mouseCol", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intCol)
        If intRow > 0 Then flx.Row = intRow
        flx.Col = intCol
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {EventArgs.Empty})
    End Sub

#Region "Doctor"

    Private Function OpenDoctor() As frmDoctor
        Ui.Login()
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('CU1', 'C01', 'HDOF', 'C001', 'APOLLO PHARMACY', 'D'), ('CU2', 'C01', 'HDOF', 'C002', 'CITY MEDICALS', 'D')")
        Dim Obj As New frmDoctor
        Obj.strMnuItem = "mnuDoctor"
        Obj.Text = "Doctor Master"
        Obj.Show()
        Ui.Pump()
        Ui.Pick(Obj.CmbLocation, "HEAD OFFICE")
        Return Obj
    End Function

    Private Sub AddDoctor(ByVal frm As frmDoctor, ByVal strCode As String, ByVal strName As String, ByVal strCity As String, ByVal strCustomer As String)
        frm.CmdAdd.PerformClick()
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
        Assert.Equal("MH", dt.Rows(0)("STATE_ID"))
        Assert.Equal("HDOF", dt.Rows(1)("LOC_ID"))
        Assert.True(IsDBNull(dt.Rows(1)("CUST_ID")))

        ' Find all, open the first one, change its city and save.
        frm.CmdFind.PerformClick()
        Assert.Equal(3, frm.flxDoctorList.Rows)
        Assert.Equal("DR MEHTA", frm.flxDoctorList.TextMatrix(1, 3))
        DblClick(frm.flxDoctorList, 1, 2)
        Assert.Equal("D01", frm.txtCode.Text)
        Assert.Equal("APOLLO PHARMACY", frm.CmbCustomer.Text)
        frm.CmdEdit.PerformClick()
        frm.txtCity.Text = "NASHIK"
        frm.CmdSave.PerformClick()
        Assert.Equal("NASHIK", Q("SELECT CITY FROM SndInstitution WHERE ACC_CODE = 'D01'").Rows(0)(0))

        ' Find by code, delete: the doctor is marked inactive.
        frm.txtCode.Text = "D02"
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxDoctorList.Rows)
        DblClick(frm.flxDoctorList, 1, 2)
        frm.CmdFind.PerformClick()
        frm.CmdDelete.PerformClick()
        Assert.Equal("N", Q("SELECT STATUS FROM SndInstitution WHERE ACC_CODE = 'D02'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DoctorWithoutAPinOrADuplicateCodeIsNotSaved()
        Dim frm As frmDoctor = OpenDoctor()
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
        frm.txtName.Text = "STATE"
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxBankBookList.Rows)
        Assert.Equal("SBI01", frm.flxBankBookList.get_TextMatrix(1, 1))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BankBookWithoutANameOrWithAUsedCodeIsNotSaved()
        Dim frm As FrmBankBook = OpenBankBook()
        AddBankBook(frm, "HDFC01", "", "Current", "1")
        Assert.Contains("Name is missing", Ui.Messages)
        ' Still adding: give the name, take the type away.
        frm.txtName.Text = "HDFC BANK"
        frm.cmbBankAccountType.SelectedIndex = -1
        frm.CmdSave.PerformClick()
        Assert.Contains("Bank Account Type is missing", Ui.Messages)
        frm.CmdCancel.PerformClick()
        Assert.Equal(0, Q("SELECT * FROM SndCashBank").Rows.Count)
        AddBankBook(frm, "HDFC01", "HDFC BANK", "Current", "1")
        AddBankBook(frm, "HDFC01", "ANOTHER BANK", "Current", "2")
        Assert.Contains("Entered Bank Code already exists.", Ui.Messages)
        Assert.Equal(1, Q("SELECT * FROM SndCashBank").Rows.Count)
        frm.Close()
    End Sub

#End Region

End Class

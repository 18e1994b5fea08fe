' Drives the customer master form through add, find, open and edit and through its refusal
' messages, then checks SndAccounts and its side tables directly. The constructor records the
' accounts that a new database already holds, and Accounts leaves those out, so counts and row
' order reflect only the customers a test saved. Open logs in and shows the form. Fill presses Add
' and sets every field but does not save, so a test can change a field first. Save answers Yes and
' clicks Save. Refused saves are checked by exact message text in Ui.Messages and by an unchanged
' account count.
Imports System.Reflection
Imports CALDEMEX

''' <summary>The customer master (mnuCustomer): add, find, view and edit customers.</summary>
<Collection("UI")>
Public Class CustomerTests

    ''' <summary>The accounts that a new database holds (other areas' seed rows), which are not the test's.</summary>
    Private ReadOnly mstrSeedIds As String

    Public Sub New()
        Ui.NewDatabase()
        ' The list starts with '' so the NOT IN list is never empty. With no seed accounts it
        ' reads NOT IN (''), not NOT IN (), which SQL rejects.
        Dim lstIds As New List(Of String) From {"''"}
        For Each dtr As DataRow In BusServices.Db.GetDataSet("A", "SELECT ACC_ID FROM SndAccounts").Tables(0).Rows
            lstIds.Add("'" & CStr(dtr(0)) & "'")
        Next
        mstrSeedIds = String.Join(", ", lstIds)
    End Sub

    ''' <summary>Opens the form as FrmMDI's mnuCustomer handler does.</summary>
    Private Function Open() As FrmCustomer
        Ui.Login()
        Dim frm As New FrmCustomer
        frm.strMnuItem = "mnuCustomer"
        frm.Text = "Customer Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Presses Add and fills every field a customer needs.</summary>
    Private Sub Fill(ByVal frm As FrmCustomer, ByVal strCode As String, ByVal strName As String, ByVal strType As String, ByVal strState As String, ByVal strTaxBase As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.icmbTeam, "PHARMA")
        Ui.Pick(frm.icmbloc_id, "HEAD OFFICE")
        frm.TxtCustCode.Text = strCode
        frm.txtacc_name.Text = strName
        Ui.Pick(frm.icmb3cust_type_id, strType)
        frm.txtcust_credit_days.Text = "30"
        frm.txtcust_credit_limit.Text = "50000"
        Ui.Pick(frm.icmbcust_mkth_anal_id, "PUNE CITY")
        Ui.Pick(frm.icmb3TransporterID, "SAFE EXPRESS")
        ' Selects bank-details row 1 before the bank fields below are typed.
        frm.flxBankDetails.Row = 1
        frm.txtBankName.Text = "HDFC BANK"
        frm.txtBranchName.Text = "FC ROAD"
        frm.txtAccountNo.Text = "50100123"
        frm.txtbperson.Text = "R SHAH"
        frm.txtbadd1.Text = "14 LAXMI ROAD"
        frm.txtbcity.Text = "PUNE"
        frm.txtbpin.Text = "411002"
        ' Bill-to and delivery states are picked the same. The tax base picked later must agree
        ' with them, as the last test shows.
        Ui.Pick(frm.icmbbstate_id, strState)
        Ui.Pick(frm.icmbdstate_id, strState)
        frm.txtbGSTNo.Text = "27ABCDE1234F1Z5"
        frm.CmbbGSTType.SelectedValue = "R"
        frm.CmbdGSTType.SelectedValue = "R"
        frm.txtlst.Text = "LST1"
        frm.txtcst.Text = "CST1"
        frm.txtdln.Text = "DL-20B-1"
        frm.txtDln1.Text = "DL-21B-1"
        Ui.Pick(frm.icmbtax_base, strTaxBase)
        frm.RdbTaxOnMaster.Checked = True
    End Sub

    Private Sub Save(ByVal frm As FrmCustomer)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>The accounts the test has made (strWhere narrows them).</summary>
    Private Function Accounts(Optional ByVal strWhere As String = "1 = 1") As DataTable
        ' strWhere is wrapped in parentheses so an OR inside it cannot get past the seed filter.
        ' ORDER BY ACC_CODE puts CUST01 before CUST02.
        Return BusServices.Db.GetDataSet("A", "SELECT * FROM SndAccounts WHERE (" & strWhere & ") AND ACC_ID NOT IN (" & mstrSeedIds & ") ORDER BY ACC_CODE").Tables(0)
    End Function

    Private Sub DoubleClickRow(ByVal frm As FrmCustomer, ByVal intRow As Integer)
        frm.flxCustomerList.Row = intRow
        DoubleClick(frm.flxCustomerList)
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub AddFindViewAndEditCustomers()
        Dim frm As FrmCustomer = Open()
        ' An account's code is its location's and the next number after the accounts the location has.
        Dim intAtLoc As Integer = CInt(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndAccounts WHERE LOC_ID = 'HDOF'"))
        Dim strId1 As String = "HDOF" & Format(intAtLoc + 1, "00000")
        Dim strId2 As String = "HDOF" & Format(intAtLoc + 2, "00000")
        Fill(frm, "CUST01", "SHREE MEDICALS", "STOCKIST", "MAHARASHTRA", "Local")
        ' The partner entered on the Legal tab is saved with the first customer and read back from
        ' SndCustPartner below.
        frm.tabCustomerDet.SelectedTab = frm.tpLegal
        Ui.Pump()
        frm.TXTCUTOMERNAME.Text = "RAMESH SHAH"
        frm.CMBCUSTOMERTYPE.SelectedValue = "P"
        frm.cmdLegalAddtolist.PerformClick()
        Save(frm)
        Fill(frm, "CUST02", "GUJARAT PHARMA", "RETAILER", "GUJARAT", "Outside")
        Save(frm)

        Dim dt As DataTable = Accounts()
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("SHREE MEDICALS", dt.Rows(0)("ACC_NAME"))
        Assert.Equal(strId1, dt.Rows(0)("ACC_ID"))
        ' Stored codes: a customer's ACC_TYPE is D; Local is saved as L and Outside as O; STOCKIST
        ' is saved as 2 and RETAILER as 1.
        Assert.Equal("D", dt.Rows(0)("ACC_TYPE"))
        Assert.Equal("L", dt.Rows(0)("TAX_BASE"))
        Assert.Equal(2L, dt.Rows(0)("CUST_TYPE_ID"))
        Assert.Equal("O", dt.Rows(1)("TAX_BASE"))
        Assert.Equal(1L, dt.Rows(1)("CUST_TYPE_ID"))
        Dim dtLimit As DataTable = BusServices.Db.GetDataSet("L", "SELECT * FROM SndCustLimit WHERE ACC_ID = ?", strId1).Tables(0)
        Assert.Equal(50000.0, dtLimit.Rows(0)("CUST_CREDIT_LIMIT"))
        ' Picker texts are stored as ids: PUNE CITY as T001 and SAFE EXPRESS as TR0001.
        Assert.Equal("T001", dtLimit.Rows(0)("CUST_MKTH_ANAL_ID"))
        Assert.Equal("TR0001", dtLimit.Rows(0)("TRANSPORTER_ID"))
        Dim dtAddr As DataTable = BusServices.Db.GetDataSet("B", "SELECT * FROM SndAccAddress WHERE ACC_ID = ? ORDER BY ACC_ADDR_ID", strId2).Tables(0)
        ' The second customer has two address rows. The first by ACC_ADDR_ID carries state GJ and
        ' GST type R.
        Assert.Equal(2, dtAddr.Rows.Count)
        Assert.Equal("GJ", dtAddr.Rows(0)("STATE_ID"))
        Assert.Equal("R", dtAddr.Rows(0)("GST_TYPE"))
        Assert.Equal("HDFC BANK", BusServices.Db.Scalar("SELECT BANK_NAME FROM SndAccBankDetails WHERE ACC_ID = ?", strId1))
        Assert.Equal("RAMESH SHAH", BusServices.Db.Scalar("SELECT PARTNER_NAME FROM SndCustPartner WHERE ACC_ID = ?", strId1))

        ' Find the customers whose code starts with CUST and open the first.
        Ui.Pick(frm.icmbloc_id, "HEAD OFFICE")
        frm.TxtCustCode.Text = "CUST"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(3, frm.flxCustomerList.Rows)
        Assert.Equal("GUJARAT PHARMA", frm.flxCustomerList.get_TextMatrix(1, 2))
        Assert.Equal("Outside", frm.flxCustomerList.get_TextMatrix(1, 4))
        Assert.Equal("SHREE MEDICALS", frm.flxCustomerList.get_TextMatrix(2, 2))
        ' Row 2 is SHREE MEDICALS, so the double-click loads the first customer into the form.
        DoubleClickRow(frm, 2)
        Assert.Equal(strId1, frm.txtacc_id.Text)
        Assert.Equal("14 LAXMI ROAD", frm.txtbadd1.Text)
        Assert.Equal("MAHARASHTRA", frm.icmbbstate_id.Text)
        Assert.Equal("50000", frm.txtcust_credit_limit.Text)
        Assert.Equal("PUNE CITY", frm.icmbcust_mkth_anal_id.Text)
        Assert.Equal("HDFC BANK", frm.flxBankDetails.get_TextMatrix(1, 1))
        Assert.True(frm.CmdEdit.Enabled)

        ' Edit: a new name and credit limit.
        frm.CmdEdit.PerformClick()
        Ui.Pump()
        frm.txtacc_name.Text = "SHREE MEDICALS AND GENERAL"
        frm.txtcust_credit_limit.Text = "75000"
        Save(frm)
        Assert.Equal("SHREE MEDICALS AND GENERAL", Accounts("ACC_ID = '" & strId1 & "'").Rows(0)("ACC_NAME"))
        Assert.Equal(75000.0, BusServices.Db.Scalar("SELECT CUST_CREDIT_LIMIT FROM SndCustLimit WHERE ACC_ID = ?", strId1))
        ' Still two accounts, so the edit updated the row in place instead of adding one.
        Assert.Equal(2, Accounts().Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ABlankCodeOrADuplicateCodeIsRefused()
        Dim frm As FrmCustomer = Open()
        Fill(frm, "", "NO CODE MEDICALS", "STOCKIST", "MAHARASHTRA", "Local")
        Save(frm)
        Assert.Contains("Enter Customer Code", Ui.Messages)
        Assert.Equal(0, Accounts().Rows.Count)

        ' The form keeps Fill's other fields after the refusal, so giving just a code lets the
        ' same entry save.
        frm.TxtCustCode.Text = "CUST01"
        Save(frm)
        Assert.Equal(1, Accounts().Rows.Count)
        Fill(frm, "CUST01", "SECOND MEDICALS", "STOCKIST", "MAHARASHTRA", "Local")
        Save(frm)
        Assert.Contains("Entered Customer Code already exists.", Ui.Messages)
        Assert.Equal(1, Accounts().Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ABankRowWithoutItsBranchIsRefused()
        Dim frm As FrmCustomer = Open()
        Fill(frm, "CUST07", "NO BRANCH MEDICALS", "STOCKIST", "MAHARASHTRA", "Local")
        frm.txtBranchName.Text = ""
        Save(frm)
        ' Matched as exact text, including the double space before the question mark.
        Assert.Contains("Incomplete Row in Bank Details : BranchName =  ?", Ui.Messages)
        Assert.Equal(0, Accounts().Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TheTaxBaseMustFollowTheStatesAndTheCreditLimitIsRequired()
        Dim frm As FrmCustomer = Open()
        ' The bill-to state Gujarat differs from HEAD OFFICE's state, so Local is refused.
        ' Switching to Outside clears that check, which lets the blank credit limit be the next
        ' refusal.
        Fill(frm, "CUST05", "OUTSIDE MEDICALS", "STOCKIST", "GUJARAT", "Local")
        Save(frm)
        Assert.Contains("With Different Location State and BillTo State, Tax Base Should Be 'Outside'", Ui.Messages)
        Ui.Pick(frm.icmbtax_base, "Outside")
        frm.txtcust_credit_limit.Text = ""
        Save(frm)
        Assert.Contains("Credit Limit For Customer is Missing.", Ui.Messages)
        Assert.Equal(0, Accounts().Rows.Count)
        frm.Close()
    End Sub

End Class

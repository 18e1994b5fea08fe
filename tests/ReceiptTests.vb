Imports CALDEMEX

''' <summary>Receipts: bank receipts of each kind, the adjustments dialog (FrmArap), pay-in slip numbers, bounced receipts and confirmation letters.</summary>
<Collection("UI")>
Public Class ReceiptTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Logs in at the branch (receipts are not entered at head office) and seeds a customer, a bank book and an invoice of 1500.</summary>
    Private Sub LoginAtBranch()
        Dim frm As New FrmLogin()
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.CmbCompany, "CALDEMEX PHARMA DISTRIBUTION")
        Ui.Pick(frm.CmbLocation, "PUNE BRANCH")
        Ui.Commit(frm.CmbLocation)
        Ui.Pick(frm.CmbTeam, "PHARMA")
        Ui.Commit(frm.CmbTeam)
        Ui.Pick(frm.CmbUserName, "BRANCH ADMIN")
        Ui.Pick(frm.cmbCurrency, "INDIAN RUPEE")
        frm.TxtPwd.Text = "admin123"
        frm.CmdLogin.PerformClick()
        Ui.Pump()
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE) VALUES ('RC001', 'C01', 'BR01', 'L01', 'RCUS01', 'NOBLE CHEMISTS', 'D', 'PUNE', 'L')")
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('RB1', 'C01', 'BR01', 'RG100', 'SBI RECEIPTS A/C', '0099', 'B')")
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE) VALUES ('BR01/IN/000901', 'C01', 'BR01', 'L01', 'IN', 901, '901', ?, 'RC001', 1500, ?)", gStrLoginDate.Date, gStrLoginDate.Date.AddDays(30))
    End Sub

    Private Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        BusServices.Db.GetDataSet("T", strSql, objValues)
    End Sub

    Private Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    ''' <summary>Opens the bank receipt form as FrmMDI's handler for the menu item does.</summary>
    Private Function OpenReceipts(ByVal strKind As String, ByVal strMnu As String, ByVal strCaption As String, Optional ByVal strChequeType As String = "") As FrmBankReceipts
        Dim frmForm As New FrmBankReceipts
        frmForm.gstrBankRP = "BR"
        frmForm.gstrBC_PC_DD = strKind
        If strChequeType <> "" Then frmForm.strChequeType = strChequeType
        frmForm.strMnuItem = strMnu
        frmForm.Text = strCaption
        frmForm.Show()
        Ui.Pump()
        Return frmForm
    End Function

    ''' <summary>Add; the bank book, the customer, one grid line of the customer's team with the amount received.</summary>
    Private Sub FillReceipt(ByVal frm As FrmBankReceipts, ByVal strChqNo As String, ByVal strAmount As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbAccount, "SBI RECEIPTS A/C")
        Ui.Pick(frm.cmbReceivedFrom, "NOBLE CHEMISTS")
        Ui.Pump()
        frm.flxBRBP.Row = 1
        Ui.Pick(frm.CmbLob, "PHARMA")
        Ui.Pick(frm.cmbAccountName, "NOBLE CHEMISTS")
        frm.txtDeductions.Text = strAmount
        If frm.txtChequeNo.Enabled Then frm.txtChequeNo.Text = strChqNo
        frm.txtDrawnonBank.Text = "HDFC BANK"
        frm.txtRemarks.Text = "Against invoice 901"
        frm.txtBranchName.Text = "FC ROAD"
        If frm.txtTotalAmount.Enabled Then frm.txtTotalAmount.Text = strAmount
        If frm.cmbPayInSlip.SelectedItem Is Nothing Then Ui.Pick(frm.cmbPayInSlip, "Local")
    End Sub

    <Fact>
    Public Sub ProperChequeReceiptIsSavedAndFound()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100234", "1200")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = Rows("SELECT d.DOC_SUB_TYPE, d.DOC_AMT, d.ACC_ID, d.BANK_ID, p.CHQ_NO, p.BC_PD_DD, p.BANK_NAME FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'BR' AND d.LOC_ID = 'BR01'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("C", r(0)("BC_PD_DD"))
        Assert.Equal(1200.0, CDbl(r(0)("DOC_AMT")))
        Assert.Equal("RC001", r(0)("ACC_ID"))
        Assert.Equal("RG100", r(0)("BANK_ID"))
        Assert.Equal("100234", r(0)("CHQ_NO"))
        Assert.Equal(1200.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE ACC_ID = 'RC001'")(0)(0)))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Bank Receipt No 1 Saved"))
        frm.Close()
    End Sub

End Class

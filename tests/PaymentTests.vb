Imports System.Reflection
Imports CALDEMEX

''' <summary>Payments and vouchers: bank payments, journal entries, RA journal vouchers, matching and bank reconciliation.</summary>
<Collection("UI")>
Public Class PaymentTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Makes a branch with the head office's period, rights and parameters, logs in there (payments are not entered at head office) and seeds a customer and a bank book.</summary>
    Private Sub LoginAtBranch()
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('PAY1', 'PAYMENTS BRANCH', 'C01', 'MH')")
        Exec("INSERT INTO SndHoAccPeriod SELECT COM_ID, LOB_ID, 'PAY1', YEAR_ID, PERIOD_ID, PERIOD_NAME, FROM_DATE, UPTO_DATE, PARAM_VALUE, NULL FROM SndHoAccPeriod WHERE LOC_ID = 'HDOF'")
        Exec("INSERT INTO SndHoUser VALUES ('PYC', 'PAYMENTS CLERK', 'admin123', 'PAY1', 'C01', 'ADMIN', 'Y')")
        Exec("INSERT INTO SndHoUserRights SELECT COM_ID, 'PAY1', LOB_ID, 'PYC', MENU_ITEM, CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT FROM SndHoUserRights WHERE LOC_ID = 'HDOF' AND USER_ID = 'ADM'")
        Exec("INSERT INTO SndIbisParameter SELECT COM_ID, LOB_ID, 'PAY1', PARAM_ID, PARAM_VALUE FROM SndIbisParameter WHERE LOC_ID = 'HDOF'")
        Dim frm As New FrmLogin()
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.CmbCompany, "CALDEMEX PHARMA DISTRIBUTION")
        Ui.Pick(frm.CmbLocation, "PAYMENTS BRANCH")
        Ui.Commit(frm.CmbLocation)
        Ui.Pick(frm.CmbTeam, "PHARMA")
        Ui.Commit(frm.CmbTeam)
        Ui.Pick(frm.CmbUserName, "PAYMENTS CLERK")
        Ui.Pick(frm.cmbCurrency, "INDIAN RUPEE")
        frm.TxtPwd.Text = "admin123"
        frm.CmdLogin.PerformClick()
        Ui.Pump()
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('PC001', 'C01', 'PAY1', 'L01', 'PCUS01', 'SUNRISE MEDICALS', 'D', 'PUNE', 'L', 'Y')")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('PC002', 'C01', 'PAY1', 'L01', 'PCUS02', 'LOTUS PHARMACY', 'D', 'PUNE', 'L', 'Y')")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('GP001', 'C01', NULL, 'L01', 'GPEXP1', 'OFFICE EXPENSES', 'G', 'PUNE', 'L', 'Y')")
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('PB1', 'C01', 'PAY1', 'GB100', 'HDFC PAYMENTS A/C', '0077', 'B')")
    End Sub

    Private Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        BusServices.Db.GetDataSet("T", strSql, objValues)
    End Sub

    Private Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Private Shared Sub DoubleClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

#Region " Bank payments "

    ''' <summary>Opens the bank payment form as FrmMDI's mnuBPProperCheques handler does.</summary>
    Private Function OpenPayments() As FrmBankPayments
        Dim frm As New FrmBankPayments
        frm.gstrBankRP = "BP"
        frm.gstrBC_PC_DD = "C"
        frm.strMnuItem = "mnuBPProperCheques"
        frm.Text = "Bank Payments"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add; the bank book, the payee, one grid line of the payee's team with the amount paid.</summary>
    Private Sub FillPayment(ByVal frm As FrmBankPayments, ByVal strPayee As String, ByVal strChqNo As String, ByVal strAmount As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbAccount, "HDFC PAYMENTS A/C")
        Ui.Pick(frm.cmbReceivedFrom, strPayee)
        Ui.Pump()
        frm.FlxBRBP.Row = 1
        Ui.Pick(frm.CmbLob, "PHARMA")
        frm.txtAmount.Text = strAmount
        frm.txtChequeNo.Text = strChqNo
        frm.txtTotalAmount.Text = strAmount
        frm.txtRemarks.Text = "Refund of excess receipt"
    End Sub

    Private Sub Save(ByVal frm As FrmBankPayments)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    Private Function PaymentRows() As DataRowCollection
        Return Rows("SELECT d.DOC_ID, d.USER_DOC_NO, d.DOC_AMT, d.ACC_ID, d.BANK_ID, d.STATUS, p.CHQ_NO FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'BP' AND d.LOC_ID = 'PAY1' ORDER BY d.DOC_NO")
    End Function

    <Fact>
    Public Sub BankPaymentsAreSavedAndFound()
        LoginAtBranch()
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300101", "1000")
        Save(frm)
        frm.Close()
        frm = OpenPayments()
        FillPayment(frm, "LOTUS PHARMACY", "300102", "250.50")
        Save(frm)
        Dim r As DataRowCollection = PaymentRows()
        Assert.True(2 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("PC001", r(0)("ACC_ID"))
        Assert.Equal(1000.0, CDbl(r(0)("DOC_AMT")))
        Assert.Equal("GB100", r(0)("BANK_ID"))
        Assert.Equal("300102", r(1)("CHQ_NO"))
        ' The payee is debited, the bank book credited.
        Assert.Equal(1000.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE ACC_ID = 'PC001'")(0)(0)))
        Assert.Equal(1000.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE ACC_ID = 'GB100' AND TRANSACT_ID = ?", r(0)("DOC_ID"))(0)(0)))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Bank Payment No 1 Saved"))
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Dim intRow As Integer = -1
        For i As Integer = 1 To frm.FlxBRBPList.Rows - 1
            If frm.FlxBRBPList.TextMatrix(i, 8) = "300102" Then intRow = i
        Next
        Assert.True(intRow > 0, String.Join(" | ", Ui.Messages))
        frm.FlxBRBPList.Row = intRow
        DoubleClick(frm.FlxBRBPList)
        Ui.Pump()
        Assert.Equal("250.50", frm.FlxBRBP.TextMatrix(1, 8))
        Assert.Equal("PC002", frm.FlxBRBP.TextMatrix(1, 6))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PaymentWithoutRemarksShowsTheMessageAndSavesNothing()
        LoginAtBranch()
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300201", "500")
        frm.txtRemarks.Text = ""
        Save(frm)
        Assert.Contains("Remarks is Misssing.", Ui.Messages)
        Assert.Equal(0, PaymentRows().Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PaymentIsRefusedAtHeadOffice()
        Ui.Login()
        Dim frm As FrmBankPayments = OpenPayments()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Transaction entries are not allowed at Head Office"))
        frm.Close()
    End Sub

#End Region

End Class

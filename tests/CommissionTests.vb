Imports CALDEMEX

''' <summary>Commission (issue 25): the BDSS screens, payments, OS-VAT held, incentives and advance payments, opened as FrmMDI does.</summary>
<Collection("UI")>
Public Class CommissionTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Private Shared Sub AddAgent(ByVal strId As String, ByVal strName As String)
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOC_ID, LOB_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('C01', 'HDOF', 'L01', ?, ?, ?, 'D', 'Y')", strId, strId, strName)
    End Sub

    Private Shared Sub Save(ByVal btn As Button)
        Ui.Answer("Yes")
        btn.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    ' ---------------------------------------------------------------- BDSS master

    Private Shared Function OpenMaster() As FrmCommisionMaster
        Dim objFrmComm As New FrmCommisionMaster
        objFrmComm.strMnuItem = "mnuCommissionMaster"
        objFrmComm.Text = "BDSS Master"
        objFrmComm.Show()
        Ui.Pump()
        Return objFrmComm
    End Function

    Private Shared Sub MasterLine(ByVal frm As FrmCommisionMaster, ByVal strProd As String, ByVal strOrder As String, ByVal strInv As String)
        frm.cmbProduct.SelectedValue = strProd
        frm.txtOrderBDS.Text = strOrder
        frm.txtInvoiceBDS.Text = strInv
        frm.txtPaymentComision.Text = "1"
        frm.TxtTargetQty.Text = "100"
        frm.cmdAddtolist.PerformClick()
    End Sub

    <Fact>
    Public Sub MasterSavesTermsAndFindsThemAgain()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddAgent("AG2", "AGENT TWO")
        Dim frm As FrmCommisionMaster = OpenMaster()
        frm.CmdAdd.PerformClick()
        frm.cmbAgentName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #4/1/2026#
        frm.dtToDate.Value = #3/31/2027#
        MasterLine(frm, "P00001", "2.5", "3")
        MasterLine(frm, "P00002", "4", "1.5")
        frm.txtCreditPeriod.Text = "30"
        frm.TXTTDS.Text = "10"
        frm.txtRemarks.Text = "year terms"
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        Dim dr As DataRow = Rows("SELECT * FROM SndCommission WHERE ACC_ID = 'AG1'")(0)
        Assert.Equal(30.0, CDbl(dr("CREDIT_PERIOD")))
        Assert.Equal(10.0, CDbl(dr("TDS")))
        Assert.Equal("year terms", dr("REMARKS"))
        Assert.Equal(2.5, CDbl(Rows("SELECT ORDERBDS FROM SndCommissionDetails WHERE COMMISSION_ID = ? AND PROD_ID = 'P00001'", dr("COMMISSION_ID"))(0)(0)))
        Assert.Equal(1.5, CDbl(Rows("SELECT INVBDS FROM SndCommissionDetails WHERE COMMISSION_ID = ? AND PROD_ID = 'P00002'", dr("COMMISSION_ID"))(0)(0)))

        ' A second agent, then Find lists the first and a double-click shows it again; edit changes a rate.
        frm.CmdAdd.PerformClick()
        frm.cmbAgentName.SelectedValue = "AG2"
        MasterLine(frm, "P00001", "1", "1")
        Save(frm.CmdSave)
        Assert.Equal(2, Rows("SELECT * FROM SndCommission WHERE ACC_ID IN ('AG1', 'AG2')").Count)
        frm.cmbAgentName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #5/1/2026#
        frm.dtToDate.Value = #5/1/2026#
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgrdComDetails.Rows.Count)
        frm.dgrdComDetails.CurrentCell = frm.dgrdComDetails.Rows(0).Cells("ACC_NAME")
        GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dgrdComDetails, New Object() {EventArgs.Empty})
        Assert.Equal("30", frm.txtCreditPeriod.Text)
        Assert.Equal(2, frm.dgrdComision.Rows.Count)
        frm.CmdEdit.PerformClick()
        frm.txtCreditPeriod.Text = "45"
        Save(frm.CmdSave)
        Assert.Equal(45.0, CDbl(Rows("SELECT CREDIT_PERIOD FROM SndCommission WHERE ACC_ID = 'AG1'")(0)(0)))
        Assert.Equal(2, Rows("SELECT d.* FROM SndCommissionDetails d JOIN SndCommission h ON h.COMMISSION_ID = d.COMMISSION_ID WHERE h.ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MasterNeedsAnAgentAndRefusesAnOverlappingProduct()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        Dim frm As FrmCommisionMaster = OpenMaster()
        frm.CmdAdd.PerformClick()
        MasterLine(frm, "P00001", "2", "2")
        Assert.Contains("Select Agent Name", Ui.Messages)
        Assert.Equal(0, frm.dgrdComision.Rows.Count)
        frm.cmbAgentName.SelectedValue = "AG1"
        MasterLine(frm, "P00001", "2", "2")
        Save(frm.CmdSave)
        frm.CmdAdd.PerformClick()
        frm.cmbAgentName.SelectedValue = "AG1"
        MasterLine(frm, "P00001", "5", "5")
        Assert.Contains("Product Commission details are already exists in this Period.", Ui.Messages)
        Assert.Equal(1, Rows("SELECT * FROM SndCommission WHERE ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

End Class

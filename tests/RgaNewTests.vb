Imports System.Reflection
Imports CALDEMEX

''' <summary>
''' The new sales returns (issue 15): an RGA and an RGA request on frmRgaNew against a customer's
''' invoice, found again, the form's own checks, and the FRC LR update.
''' </summary>
<Collection("UI")>
Public Class RgaNewTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal objArgs As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {objArgs.GetType()}, Nothing).Invoke(ctl, New Object() {objArgs})
    End Sub

    ''' <summary>Returns are refused at the head office: the depot user logs in at the seeded depot.</summary>
    Private Shared Sub LoginAtDepot()
        Dim frm As New FrmLogin()
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.CmbCompany, "CALDEMEX PHARMA DISTRIBUTION")
        Ui.Pick(frm.CmbLocation, "PUNE DEPOT")
        Ui.Commit(frm.CmbLocation)
        Ui.Pick(frm.CmbTeam, "PHARMA")
        Ui.Commit(frm.CmbTeam)
        Ui.Pick(frm.CmbUserName, "DEPOT")
        Ui.Pick(frm.cmbCurrency, "INDIAN RUPEE")
        frm.TxtPwd.Text = "depot123"
        frm.CmdLogin.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>A customer and an invoice (no. 81) of 10 PARACETAMOL (batch PB001) at 40, as the pack list posts it.</summary>
    Private Shared Sub SeedInvoice()
        Dim dt As Date = BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-3)
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, ACTIVE) VALUES ('RNC01', 'C01', 'PNDP', 'L01', 'RNC01', 'NEW RGA CHEMISTS', 'D', 'PUNE', 'L', 'MH', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES ('PNDP/IN/000081', 'C01', 'PNDP', 'L01', 'IN', 'IN', 81, '81', ?, 'RNC01', 448, 'A')", dt)
        BusServices.Db.Execute("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER, AMOUNT) VALUES ('PNDP/IN/000081', 1, 'P00001', 'PB001', 10, 0, 40, 12, 400)")
        BusServices.Db.Execute("UPDATE SndBatch SET QTY = 20 WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")
    End Sub

    ''' <summary>Opens the form as FrmMDI's mnuRGANew / mnuRGARequestNew handlers do.</summary>
    Private Shared Function OpenRgaNew(ByVal blnRequest As Boolean) As frmRgaNew
        Dim frm As New frmRgaNew
        frm.mstrMnuItem = If(blnRequest, "mnuRGARequestNew", "mnuRGA")
        frm.Text = If(blnRequest, "Sales Returns Request", "Sales Returns")
        frm.mblnRgaRequest = blnRequest
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add: customer, LR, product, batch, reason and quantity; the invoices found; Ok takes the picked lines.</summary>
    Private Shared Sub FillReturn(ByVal frm As frmRgaNew, ByVal strQty As String, ByVal strReason As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbCustName.SelectedValue = "RNC01"
        frm.txtLRNo.Text = "LR-601"
        frm.DtpLRDate.Checked = True
        frm.cmbProdName.SelectedValue = "P00001"
        frm.cmbReason.SelectedValue = strReason
        frm.txtBatch.Text = "PB001"
        frm.txtReturnQty.Text = strQty
        frm.cmdGetDetails.PerformClick()
        Ui.Pump()
        frm.cmdInvOk.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub NewRgaTakesStockBackAndIsFoundAgain()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(False)
        FillReturn(frm, "4", "R000003")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT H.DOC_ID, H.USER_DOC_NO, H.CUST_LR_NO, H.RGA_FRC_VALUE, D.QTY, D.MAIN_ID, D.REASON_ID FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RNC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("LR-601", dr(0)("CUST_LR_NO"))
        Assert.Equal(4.0, CDbl(dr(0)("QTY")))
        Assert.Equal(160.0, CDbl(dr(0)("RGA_FRC_VALUE")))
        Assert.Equal("PNDP/IN/000081", dr(0)("MAIN_ID"))
        Assert.Contains("RGA No. " & CStr(dr(0)("USER_DOC_NO")) & " Saved.", Ui.Messages)
        Assert.Equal(24.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(1, Rows("SELECT * FROM SndDocument WHERE DOC_ID = ? AND DOC_TYPE = 'RG'", dr(0)("DOC_ID")).Count)

        ' Find it again: the list shows it, a double click shows its line.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.dgrdList.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells("DOC_ID").Value) = CStr(dr(0)("DOC_ID"))))
        frm.dgrdList.CurrentCell = frm.dgrdList.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgrdList, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.True(CStr(dr(0)("USER_DOC_NO")) = frm.txtRgaNo.Text, String.Join(" | ", Ui.Messages))
        Assert.Equal("LR-601", frm.txtLRNo.Text)
        Assert.Equal(4.0, Val(frm.dgrdDetails.Rows(0).Cells("RET_QTY").Value))
        Assert.Equal("SALEABLE RETURN", CStr(frm.dgrdDetails.Rows(0).Cells("Reason").Value))
        frm.Close()
    End Sub

End Class

Imports CALDEMEX

''' <summary>frmPacklistNew (issue 11): pack lists of invoices, STNs, stockist / retailer / no-tax invoices and non-saleable STNs.</summary>
<Collection("UI")>
Public Class PackList2Tests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        BusServices.Db.Execute(strSql, objValues)
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    ''' <summary>Two products (tax 12% and 5%) with a batch each in stock (100 and 50) and rates, and a customer.</summary>
    Private Shared Sub SeedStock()
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM) VALUES ('C01', 'L01', 'PN001', 'CETRI10', 'CETIRIZINE 10MG TAB', 'STRIP'), ('C01', 'L01', 'PN002', 'AZI500', 'AZITHROMYCIN 500MG TAB', 'STRIP')")
        Exec("INSERT INTO SndHoProductTax (COM_ID, LOC_ID, PROD_ID, TAX_PER) VALUES ('C01', 'HDOF', 'PN001', 12), ('C01', 'HDOF', 'PN002', 5)")
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB1', '2028-06-01 00:00:00', 100), ('C01', 'L01', 'HDOF', 'PN002', 'NB2', '2028-06-01 00:00:00', 50)")
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF, UED) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB1', 'MH', 25, 20, 18, 0), ('C01', 'L01', 'HDOF', 'PN002', 'NB2', 'MH', 60, 50, 45, 0)")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, TAX_BASE, STATE_ID, CUST_TYPE_ID) VALUES ('C0201', 'C01', 'HDOF', 'L01', 'CUS201', 'NEW LIFE PHARMA', 'D', 'L', 'MH', 1)")
    End Sub

    ''' <summary>A pending order (SOIN, sub type strSub) of PN001 x10 at 20 and PN002 x4 (no rate: the batch's).</summary>
    Private Shared Sub SeedOrder(ByVal strId As String, ByVal strNo As String, ByVal strAcc As String, ByVal strSub As String)
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES (?, 'C01', 'L01', 'HDOF', 'INV', 'SOIN', ?, ?, ?, ?, 'P')", strId, strSub, strNo, gStrLoginDate, strAcc)
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES (?, 1, 'PN001', 'L01', 10, 0, 20), (?, 2, 'PN002', 'L01', 4, 0, 0)", strId, strId)
    End Sub

    Private Shared Function Open(ByVal strSub As String, ByVal strMnu As String, ByVal strText As String) As frmPacklistNew
        Dim frm As New frmPacklistNew
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = strSub
        frm.mstrMnuItem = strMnu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Picks the party and order, views the order and allocates it (answering Yes).</summary>
    Private Shared Sub Allocate(ByVal frm As frmPacklistNew, ByVal strAcc As String, ByVal strOrderId As String)
        frm.cmbOrderAccName.SelectedValue = strAcc
        Ui.Pump()
        frm.cmbOrderNo.SelectedValue = strOrderId
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdAllocate.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>Opens the party's first open pack list on the second tab.</summary>
    Private Shared Sub ViewPackList(ByVal frm As frmPacklistNew, ByVal strAcc As String)
        frm.tabPackList.SelectedTab = frm.tpPklInv
        Ui.Pump()
        frm.cmbPklAccName.SelectedValue = strAcc
        Ui.Pump()
        frm.cmbPklNo.SelectedIndex = 0
        frm.CmdViewPkl.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub Invoice_AllocateThenInvoice()
        Ui.Login()
        SeedStock()
        SeedOrder("HDOF/SO/000301", "301", "C0201", "SI")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "C0201", "HDOF/SO/000301")
        Dim drP As DataRowCollection = Rows("SELECT PKL_ID, TRAN_TYPE, PKL_DOC_TYPE, DOC_SUB_TYPE, STATUS FROM SndPackList WHERE ACC_ID = 'C0201'")
        Assert.True(drP.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("ININ", drP(0)("TRAN_TYPE"))
        Assert.Equal("PI", drP(0)("DOC_SUB_TYPE"))
        Assert.Equal(2, Rows("SELECT * FROM SndPackListDetail WHERE PKL_ID = ?", drP(0)("PKL_ID")).Count)
        Assert.Equal("E", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000301'")(0)(0))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Packlist No. "))

        ViewPackList(frm, "C0201")
        Assert.Equal(2, frm.dgrdPkl.RowCount)
        Assert.Equal("PackList Value :400", frm.lblPklValue.Text)
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim drI As DataRowCollection = Rows("SELECT DOC_ID, DOC_AMT, DOC_SUB_TYPE FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'C0201'")
        Assert.True(drI.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(434.0, CDbl(drI(0)("DOC_AMT")))
        Assert.Equal("IN", drI(0)("DOC_SUB_TYPE"))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Invoice No. "))
        Assert.Equal(90.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'NB1'")(0)(0)))
        Assert.Equal(46.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'NB2'")(0)(0)))
        Assert.Equal("I", Rows("SELECT STATUS FROM SndPackList WHERE ACC_ID = 'C0201'")(0)(0))
    End Sub

End Class

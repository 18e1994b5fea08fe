Imports System.Reflection
Imports CALDEMEX

''' <summary>Purchase returns, issue to scrap / location / received, non-saleable STN and GRN, division transfer, the tax dialog (issue 17).</summary>
<Collection("UI")>
Public Class ReturnTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    <Fact>
    Public Sub TaxDialogShowsTheElementsOfADocumentAndTheirTotal()
        Ui.Login()
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, DOC_AMT) VALUES ('HDOF/DBNT/T1', 'C01', 'HDOF', 'L01', 'DBNT', 901, 112)")
        BusServices.Db.Execute("INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES " & _
            "('HDOF/DBNT/T1', '01', 'GROSS VALUE', '1', 0, 110, 'A', 110), ('HDOF/DBNT/T1', '03', 'TRADE DISCOUNT', '2', 10, 10, 'L', 100), " & _
            "('HDOF/DBNT/T1', '06', 'GST', '3', 12, 12, 'A', 112), ('HDOF/DBNT/T1', '20', 'NET VALUE', '5', 0, 112, '', 112)")
        Dim frm As New FrmTax
        frm.Doc_Id = "HDOF/DBNT/T1"
        frm.blnCn = False
        frm.Show()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgTax.DataSource, DataSet).Tables("Tax")
        Assert.Equal(4, dt.Rows.Count)
        Assert.Equal("GST", dt.Rows(2)("ele_name"))
        Assert.Equal("Total", dt.Rows(3)("ele_name"))
        Assert.Equal(112.0, CDbl(dt.Rows(3)("ele_value")))
        frm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.True(frm.IsDisposed)
    End Sub

    ''' <summary>Raises a control's protected On… event method, as the user's typing or moving on does.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal objArgs As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {objArgs.GetType()}, Nothing).Invoke(ctl, New Object() {objArgs})
    End Sub

    ''' <summary>A second team at the head office and a batch of its own with stock.</summary>
    Private Shared Sub SeedSecondTeam(ByVal dblQty As Double, Optional ByVal strHold As String = "N")
        BusServices.Db.Execute("INSERT INTO SndHoLob (LOB_ID, LOB_NAME, COM_ID) VALUES ('L02', 'GENERICS', 'C01')")
        BusServices.Db.Execute("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, BATCH_HOLD, EXP_DATE, QTY) VALUES ('C01', 'L02', 'HDOF', 'P00001', 'DV001', ?, '2028-12-31', ?)", strHold, dblQty)
    End Sub

    Private Shared Function OpenDivisionTransfer() As FrmDivisionTransfer
        Dim frm As New FrmDivisionTransfer
        frm.strMnuItem = "mnuDivisionTransfer"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbSourceTeam, "GENERICS")
        frm.cmbView.PerformClick()
        Ui.Pump()
        frm.FlxDetails.Row = 1
        Ui.Pick(frm.icmbProduct, "PARACETAMOL 500MG TAB")
        Raise(frm.icmbProduct, "OnValidated", EventArgs.Empty)
        Ui.Pick(frm.icmbBatch, "DV001")
        Return frm
    End Function

    <Fact>
    Public Sub DivisionTransferMovesABatchOfAnotherTeamToTheCurrentTeam()
        Ui.Login()
        SeedSecondTeam(40)
        Dim frm As FrmDivisionTransfer = OpenDivisionTransfer()
        Assert.Equal("40", frm.FlxDetails.get_TextMatrix(1, 7))
        frm.txtTransferQty.Text = "40"
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Division Transfer No. "))
        Dim dr As DataRow = Rows("SELECT DOC_ID, ORDER_NO FROM SndDocument WHERE DOC_TYPE = 'DVTR'")(0)
        Assert.Equal("L02", dr("ORDER_NO"))
        Assert.Equal(-40.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND LOB_ID = 'L02'", dr("DOC_ID"))(0)("QTY")))
        Assert.Equal(40.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND LOB_ID = 'L01'", dr("DOC_ID"))(0)("QTY")))
        Assert.Equal("L01", Rows("SELECT LOB_ID FROM SndBatch WHERE LOC_ID = 'HDOF' AND BATCH_ID = 'DV001'")(0)("LOB_ID"))
    End Sub

    <Fact>
    Public Sub DivisionTransferRefusesABatchOnHoldAndARowWithoutQuantity()
        Ui.Login()
        SeedSecondTeam(40, "Y")
        Dim frm As FrmDivisionTransfer = OpenDivisionTransfer()
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select atleast one Product", Ui.Messages)
        frm.txtTransferQty.Text = "10"
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Can not do Division Transfer,Product available in Batch"))
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'DVTR'").Count)
    End Sub

End Class

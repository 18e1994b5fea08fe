Imports System.Reflection
Imports CALDEMEX

''' <summary>The product masters: product, tax details, analysis, mapping, CST and octroi.</summary>
<Collection("UI")>
Public Class ProductTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Function OpenProductMaster() As FrmProductMaster
        Ui.Login()
        Dim frm As New FrmProductMaster
        frm.strMnuItem = "mnuProduct"
        frm.Text = "Product Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Sub AddProduct(ByVal frm As FrmProductMaster, ByVal strCode As String, ByVal strName As String, ByVal strHsn As String)
        frm.cmdAdd.PerformClick()
        frm.txtprod_short_name.Text = strCode
        frm.txtprod_name.Text = strName
        frm.txtprodshortCode.Text = strCode.Substring(0, 3)
        frm.txtuom.Text = "STRIP"
        frm.cmbProdIdentity.SelectedIndex = 0
        frm.txtHSNCode.Text = strHsn
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>A double click on a data cell of the grid, as the mouse gives it.</summary>
    Private Sub DoubleClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        flx.Row = intRow
        flx.Col = intCol
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, flx.CellLeft \ 15 + 3, flx.CellTop \ 15 + 3, 0)
        Dim tp As Type = GetType(Control)
        tp.GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {e})
        flx.GetType().GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ProductMasterAddsFindsAndEditsProducts()
        Dim frm As FrmProductMaster = OpenProductMaster()
        AddProduct(frm, "PARA500", "PARACETAMOL 500 TAB", "3004")
        AddProduct(frm, "AMOX250", "AMOXYCILLIN 250 CAP", "3004.10")
        Dim ds As DataSet = BusServices.Db.GetDataSet("P", "SELECT * FROM SndHoProduct ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("P00001", ds.Tables(0).Rows(0)("PROD_ID"))
        Assert.Equal("PARACETAMOL 500 TAB", ds.Tables(0).Rows(0)("PROD_NAME"))
        Assert.Equal("STRIP", ds.Tables(0).Rows(0)("UOM"))
        Assert.Equal("F", ds.Tables(0).Rows(0)("PROD_IDENTITY"))
        Assert.Equal("3004.10", ds.Tables(0).Rows(1)("HSNCODE"))

        frm.txtprod_name.Text = "AMOX"
        frm.cmdFind.PerformClick()
        Assert.Equal("AMOX250", frm.txtprod_short_name.Text)
        Assert.Equal("P00002", frm.txtProductID.Text)

        frm.CmdCancel.PerformClick()
        frm.cmdFind.PerformClick()
        Assert.Equal(3, frm.flxProductList.Rows)
        DoubleClickCell(frm.flxProductList, 2, 2)
        Assert.Equal("PARACETAMOL 500 TAB", frm.txtprod_name.Text)
        Assert.True(frm.CmdEdit.Enabled)
        frm.CmdEdit.PerformClick()
        frm.txtHSNCode.Text = "30049099"
        frm.txtStckMargin.Text = "12.5"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ds = BusServices.Db.GetDataSet("P", "SELECT * FROM SndHoProduct WHERE PROD_ID = 'P00001'")
        Assert.Equal("30049099", ds.Tables(0).Rows(0)("HSNCODE"))
        Assert.Equal(12.5, CDbl(ds.Tables(0).Rows(0)("STCK_MARGIN")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductMasterRefusesABlankHsnCodeAndARepeatedCode()
        Dim frm As FrmProductMaster = OpenProductMaster()
        AddProduct(frm, "PARA500", "PARACETAMOL 500 TAB", "")
        Assert.Contains("Enter Product HSN Code", Ui.Messages)
        frm.CmdCancel.PerformClick()
        AddProduct(frm, "PARA500", "PARACETAMOL 500 TAB", "3004")
        AddProduct(frm, "PARA500", "PARACETAMOL 650 TAB", "3004")
        Assert.Contains("Entered Product Code already exists.", Ui.Messages)
        Assert.Equal(1L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProduct"))
        frm.Close()
    End Sub

    Private Function OpenProductAnalysis() As FrmProductAnalysis
        Ui.Login()
        Dim frm As New FrmProductAnalysis
        frm.strMnuItem = "mnuProdAnal"
        frm.Text = "Product Analysis Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Sub AddAnalysis(ByVal frm As FrmProductAnalysis, ByVal strName As String)
        frm.icmbprod_attb_id.SelectedIndex = -1
        Ui.Pick(frm.icmbprod_attb_id, "THERAPEUTIC GROUP")
        frm.CmdAdd.PerformClick()
        frm.txtprod_anal_name.Text = strName
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub ProductAnalysisAddsListsAndEditsValues()
        Dim frm As FrmProductAnalysis = OpenProductAnalysis()
        AddAnalysis(frm, "ANALGESIC")
        AddAnalysis(frm, "ANTIBIOTIC")
        Dim ds As DataSet = BusServices.Db.GetDataSet("A", "SELECT * FROM SndHoProdAnalysis ORDER BY PROD_ANAL_ID")
        Dim strFirstId As String = CStr(ds.Tables(0).Rows(0)("PROD_ANAL_ID"))
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("A01", ds.Tables(0).Rows(1)("PROD_ATTB_ID"))
        Assert.Equal("ANTIBIOTIC", ds.Tables(0).Rows(1)("PROD_ANAL_NAME"))

        frm.icmbprod_attb_id.SelectedIndex = -1
        Ui.Pick(frm.icmbprod_attb_id, "THERAPEUTIC GROUP")
        frm.cmdTeamDataView.PerformClick()
        Assert.Equal(3, frm.fgrProdAnal.Rows)
        frm.fgrProdAnal.Row = 1
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.fgrProdAnal, New Object() {EventArgs.Empty})
        Assert.Equal("ANALGESIC", frm.txtprod_anal_name.Text)
        frm.CmdEdit.PerformClick()
        frm.txtprod_anal_name.Text = "ANALGESICS"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("ANALGESICS", BusServices.Db.GetDataSet("A", "SELECT PROD_ANAL_NAME FROM SndHoProdAnalysis WHERE PROD_ANAL_ID = ?", strFirstId).Tables(0).Rows(0)(0))

        AddAnalysis(frm, "ANTIBIOTIC")
        Assert.Contains("Entered Attribute Name for this Attribute Type already exists.", Ui.Messages)
        Assert.Equal(2L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProdAnalysis"))
        frm.Close()
    End Sub

    Private Sub SeedProductsAndCustomer()
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM, ISACTIVE) VALUES " &
            "('C01', 'L01', 'P00001', 'PARA500', 'PARACETAMOL 500 TAB', 'STRIP', 'Y'), ('C01', 'L01', 'P00002', 'AMOX250', 'AMOXYCILLIN 250 CAP', 'STRIP', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOB_ID, LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('C01', 'L01', 'HDOF', 'D0001', 'ABC01', 'ABC CHEMISTS', 'D')")
    End Sub

    <Fact>
    Public Sub ProductOctroiSetsOctroiForACustomersProducts()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As New frmProductOctroi
        frm.strMnuItem = "mnuProductOctroi"
        frm.Text = "Product Octroi Master"
        frm.Show()
        Ui.Pump()
        frm.CmdView.PerformClick()
        Assert.Contains("Please select a location and customer", Ui.Messages)

        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.cmdGetCustomers.PerformClick()
        Ui.Pick(frm.CmbCustomer, "ABC CHEMISTS")
        frm.CmdView.PerformClick()
        Assert.Equal(3, frm.Flx.Rows)
        frm.CmdEdit.PerformClick()
        frm.txtOctroiPer.Text = "2.5"
        Ui.Answer("Yes")
        frm.CmdView.PerformClick()
        Assert.Equal("2.5", frm.Flx.TextMatrix(1, 4))
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Octroi Updates Sucessfully", Ui.Messages)
        Dim ds As DataSet = BusServices.Db.GetDataSet("O", "SELECT * FROM SndHoProductOctroi ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(2.5, CDbl(ds.Tables(0).Rows(1)("OCTROI")))
        Assert.Equal("D0001", ds.Tables(0).Rows(1)("ACC_ID"))

        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.cmdGetCustomers.PerformClick()
        Ui.Pick(frm.CmbCustomer, "ABC CHEMISTS")
        frm.CmdView.PerformClick()
        Assert.Equal("2.5", frm.Flx.TextMatrix(2, 4))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductMappingSetsWhatALocationMayInvoice()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As New frmProductMapping
        frm.strMnuItem = "mnuProductMapping"
        frm.Text = "Product Mapping Master"
        frm.Show()
        Ui.Pump()
        Assert.Equal("PHARMA", frm.cmbTeam.Text)
        frm.cmdView.PerformClick()
        Assert.Equal(3, frm.flx.Rows)
        Assert.Equal("AMOXYCILLIN 250 CAP", frm.flx.TextMatrix(1, 9))
        frm.CmdEdit.PerformClick()
        DoubleClickCell(frm.flx, 1, 11)
        Assert.Equal("Y", frm.flx.TextMatrix(1, 11))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim ds As DataSet = BusServices.Db.GetDataSet("R", "SELECT * FROM SndHoProductRights ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("N", ds.Tables(0).Rows(0)("INV"))
        Assert.Equal("Y", ds.Tables(0).Rows(1)("INV"))
        Assert.Equal("HDOF", ds.Tables(0).Rows(1)("LOC_ID"))

        frm.cmbViewType.Text = "YES"
        frm.cmdView.PerformClick()
        Assert.Equal(2, frm.flx.Rows)
        Assert.Equal("P00002", frm.flx.TextMatrix(1, 10))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductCstSetsRatesIntoAnotherState()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As New frmProductCST
        frm.strMnuItem = "mnuProductCST"
        frm.Text = "Product Tax Master(CST)"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        Assert.Contains("Location-State and To-State cannot be same.", Ui.Messages)

        Ui.Pick(frm.cmbState, "GUJARAT")
        frm.CmdApplyToAll.PerformClick()
        Assert.Equal(3, frm.flxTax.Rows)
        frm.CmdEdit.PerformClick()
        frm.txtCST.Text = "2"
        Ui.Answer("Yes")
        frm.cmdApply.PerformClick()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim ds As DataSet = BusServices.Db.GetDataSet("C", "SELECT * FROM SndHoProductCST ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(2.0, CDbl(ds.Tables(0).Rows(0)("CST_RATE")))
        Assert.Equal("GJ", ds.Tables(0).Rows(0)("STATE_ID"))

        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbState, "GUJARAT")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        Assert.Equal("2", frm.flxTax.TextMatrix(1, 4))
        frm.Close()
    End Sub

End Class

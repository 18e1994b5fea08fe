' Drives the product master, the analysis master and the octroi, mapping and CST masters through
' their controls, then reads back the tables they write. Each test starts on a new database and
' logs in, at head office or at the depot, before a form is shown. The rate masters share a path:
' choose location, customer or state, view, Edit, type a rate, Apply, answer Yes, Save and pump.
' Grid row counts are checked against ProductCount plus the caption row, and the grids are
' searched by id through RowOf because other products are listed too.
Imports System.Reflection
Imports CALDEMEX

''' <summary>The product masters: product, tax details, analysis, mapping, CST and octroi.</summary>
<Collection("UI")>
Public Class ProductTests

    Public Sub New()
        ' xUnit builds a new instance for every fact, so each test begins on a new database.
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Seeds nothing. The grids also list the products the new database already holds.
    ''' </summary>
    Private Function OpenProductMaster() As FrmProductMaster
        Ui.Login()
        Dim frm As New FrmProductMaster
        frm.strMnuItem = "mnuProduct"
        frm.Text = "Product Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>The grid row whose column intCol holds strText (other areas' products are listed too), -1 if none.</summary>
    Private Shared Function RowOf(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intCol As Integer, ByVal strText As String) As Integer
        ' Starts at row 1, past the caption row, and returns the first exact match in intCol.
        ' Callers either assert that the result is above 0 or index with it directly.
        For i As Integer = 1 To flx.Rows - 1
            If flx.get_TextMatrix(i, intCol) = strText Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The active products of the team, which the product grids list.</summary>
    Private Shared Function ProductCount() As Integer
        ' IFNULL counts a NULL ISACTIVE as active, so this matches the rows the octroi, mapping
        ' and CST grids list for team L01.
        Return CInt(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProduct WHERE LOB_ID = 'L01' AND IFNULL(ISACTIVE, 'Y') = 'Y'"))
    End Function

    ''' <summary>
    ''' The short code is the first three characters of the product code: "CET10" gives "CET". A
    ''' code shorter than three characters makes Substring throw. Index 0 of the identity combo is
    ''' stored as "F". The helper does not check the outcome, so callers read Ui.Messages or the
    ''' table.
    ''' </summary>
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
        ' CellLeft and CellTop are in twips. Dividing by 15 gives pixels, and +3 lands just inside
        ' the current cell. For example, CellTop 600 gives y = 43.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, flx.CellLeft \ 15 + 3, flx.CellTop \ 15 + 3, 0)
        Dim tp As Type = GetType(Control)
        ' OnMouseDown is Protected on Control, so it is reached through reflection with NonPublic
        ' and Instance.
        tp.GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {e})
        DoubleClick(flx)
    End Sub

    <Fact>
    Public Sub ProductMasterAddsFindsAndEditsProducts()
        Dim frm As FrmProductMaster = OpenProductMaster()
        ' The ids go on from the highest product id there (P00001 …).
        Dim intLast As Integer = 0
        For Each dr As DataRow In BusServices.Db.GetDataSet("P", "SELECT PROD_ID FROM SndHoProduct").Tables(0).Rows
            intLast = Math.Max(intLast, CInt(CStr(dr(0)).Substring(1)))
        Next
        Dim strFirstId As String = "P" & Format(intLast + 1, "00000"), strSecondId As String = "P" & Format(intLast + 2, "00000")
        AddProduct(frm, "CET10", "CETIRIZINE 10 TAB", "3004")
        AddProduct(frm, "AZI500", "AZITHROMYCIN 500 TAB", "3004.10")
        Dim ds As DataSet = BusServices.Db.GetDataSet("P", "SELECT * FROM SndHoProduct WHERE PROD_CODE IN ('CET10', 'AZI500') ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(strFirstId, ds.Tables(0).Rows(0)("PROD_ID"))
        Assert.Equal("CETIRIZINE 10 TAB", ds.Tables(0).Rows(0)("PROD_NAME"))
        Assert.Equal("STRIP", ds.Tables(0).Rows(0)("UOM"))
        Assert.Equal("F", ds.Tables(0).Rows(0)("PROD_IDENTITY"))
        Assert.Equal("3004.10", ds.Tables(0).Rows(1)("HSNCODE"))

        ' A partial name is enough for Find; it fills the fields from the one matching product.
        frm.txtprod_name.Text = "AZI"
        frm.cmdFind.PerformClick()
        Assert.Equal("AZI500", frm.txtprod_short_name.Text)
        Assert.Equal(strSecondId, frm.txtProductID.Text)

        frm.CmdCancel.PerformClick()
        frm.cmdFind.PerformClick()
        ' Find with blank fields fills the list with every L01 product, active or not, plus the
        ' caption row.
        Assert.Equal(1 + CInt(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProduct WHERE LOB_ID = 'L01'")), frm.flxProductList.Rows)
        Dim intRow As Integer = RowOf(frm.flxProductList, 2, "CETIRIZINE 10 TAB")
        Assert.True(intRow > 0)
        ' A double click on the name cell loads that product into the fields and enables Edit.
        DoubleClickCell(frm.flxProductList, intRow, 2)
        Assert.Equal("CETIRIZINE 10 TAB", frm.txtprod_name.Text)
        Assert.True(frm.CmdEdit.Enabled)
        frm.CmdEdit.PerformClick()
        frm.txtHSNCode.Text = "30049099"
        frm.txtStckMargin.Text = "12.5"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The ? placeholder takes strFirstId as its parameter.
        ds = BusServices.Db.GetDataSet("P", "SELECT * FROM SndHoProduct WHERE PROD_ID = ?", strFirstId)
        Assert.Equal("30049099", ds.Tables(0).Rows(0)("HSNCODE"))
        Assert.Equal(12.5, CDbl(ds.Tables(0).Rows(0)("STCK_MARGIN")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductMasterRefusesABlankHsnCodeAndARepeatedCode()
        Dim frm As FrmProductMaster = OpenProductMaster()
        AddProduct(frm, "CET10", "CETIRIZINE 10 TAB", "")
        Assert.Contains("Enter Product HSN Code", Ui.Messages)
        frm.CmdCancel.PerformClick()
        AddProduct(frm, "CET10", "CETIRIZINE 10 TAB", "3004")
        AddProduct(frm, "CET10", "CETIRIZINE 5 TAB", "3004")
        Assert.Contains("Entered Product Code already exists.", Ui.Messages)
        Assert.Equal(1L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProduct WHERE PROD_CODE = 'CET10'"))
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
        ' Clearing the selection first makes the pick below a real change even when the group is
        ' already selected.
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
        ' Ordered by id, so row 0 is the first value added. The picked group is stored as
        ' attribute A01.
        Dim ds As DataSet = BusServices.Db.GetDataSet("A", "SELECT * FROM SndHoProdAnalysis ORDER BY PROD_ANAL_ID")
        Dim strFirstId As String = CStr(ds.Tables(0).Rows(0)("PROD_ANAL_ID"))
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("A01", ds.Tables(0).Rows(1)("PROD_ATTB_ID"))
        Assert.Equal("ANTIBIOTIC", ds.Tables(0).Rows(1)("PROD_ANAL_NAME"))

        frm.icmbprod_attb_id.SelectedIndex = -1
        Ui.Pick(frm.icmbprod_attb_id, "THERAPEUTIC GROUP")
        frm.cmdTeamDataView.PerformClick()
        ' View lists the caption plus the two values. Row 1 is ANALGESIC, which a click loads for
        ' editing under the same id.
        Assert.Equal(3, frm.fgrProdAnal.Rows)
        frm.fgrProdAnal.Row = 1
        Raise(frm.fgrProdAnal, "OnClick")
        Assert.Equal("ANALGESIC", frm.txtprod_anal_name.Text)
        frm.CmdEdit.PerformClick()
        frm.txtprod_anal_name.Text = "ANALGESICS"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("ANALGESICS", BusServices.Db.GetDataSet("A", "SELECT PROD_ANAL_NAME FROM SndHoProdAnalysis WHERE PROD_ANAL_ID = ?", strFirstId).Tables(0).Rows(0)(0))

        AddAnalysis(frm, "ANTIBIOTIC")
        ' The name check applies within the attribute type, so ANTIBIOTIC is refused a second time
        ' and the count stays 2.
        Assert.Contains("Entered Attribute Name for this Attribute Type already exists.", Ui.Messages)
        Assert.Equal(2L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProdAnalysis"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductAnalysisKeepsTheListedValuesAfterASave()
        Dim frm As FrmProductAnalysis = OpenProductAnalysis()
        AddAnalysis(frm, "ANALGESIC")
        AddAnalysis(frm, "ANTIBIOTIC")
        frm.icmbprod_attb_id.SelectedIndex = -1
        Ui.Pick(frm.icmbprod_attb_id, "THERAPEUTIC GROUP")
        frm.cmdTeamDataView.PerformClick()
        AddAnalysis(frm, "ANTACID")
        Assert.Equal(4, frm.fgrProdAnal.Rows)
        frm.fgrProdAnal.Row = 1
        Raise(frm.fgrProdAnal, "OnClick")
        frm.CmdEdit.PerformClick()
        frm.txtprod_anal_name.Text = "ANALGESICS"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(4, frm.fgrProdAnal.Rows)
        Assert.Equal("ANALGESICS", frm.fgrProdAnal.TextMatrix(1, 1))
        Assert.Equal("ANTACID", frm.fgrProdAnal.TextMatrix(3, 1))
        frm.Close()
    End Sub

    Private Sub SeedProductsAndCustomer()
        ' Seeds ids P00011 and P00012 in team L01, and customer D0001 (ABC CHEMISTS, type D) at
        ' HDOF. The octroi test looks up both products by id.
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM, ISACTIVE) VALUES " &
            "('C01', 'L01', 'P00011', 'CET10', 'CETIRIZINE 10 TAB', 'STRIP', 'Y'), ('C01', 'L01', 'P00012', 'AZI500', 'AZITHROMYCIN 500 TAB', 'STRIP', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOB_ID, LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('C01', 'L01', 'HDOF', 'D0001', 'ABC01', 'ABC CHEMISTS', 'D')")
    End Sub

    ''' <summary>
    ''' This opener and the next two do not log in; each caller calls Ui.Login or Ui.LoginAtDepot
    ''' first.
    ''' </summary>
    Private Shared Function OpenProductOctroi() As frmProductOctroi
        Dim frm As New frmProductOctroi
        frm.strMnuItem = "mnuProductOctroi"
        frm.Text = "Product Octroi Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Shared Function OpenProductMapping() As frmProductMapping
        Dim frm As New frmProductMapping
        frm.strMnuItem = "mnuProductMapping"
        frm.Text = "Product Mapping Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    Private Shared Function OpenProductCst() As frmProductCST
        Dim frm As New frmProductCST
        frm.strMnuItem = "mnuProductCST"
        frm.Text = "Product Tax Master(CST)"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub ProductOctroiSetsOctroiForACustomersProducts()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As frmProductOctroi = OpenProductOctroi()
        frm.CmdView.PerformClick()
        Assert.Contains("Please select a location and customer", Ui.Messages)

        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.cmdGetCustomers.PerformClick()
        Ui.Pick(frm.CmbCustomer, "ABC CHEMISTS")
        frm.CmdView.PerformClick()
        Assert.Equal(1 + ProductCount(), frm.Flx.Rows)
        frm.CmdEdit.PerformClick()
        frm.txtOctroiPer.Text = "2.5"
        Ui.Answer("Yes")
        frm.CmdView.PerformClick()
        ' Column 2 holds the product id and column 4 the applied octroi, as typed ("2.5").
        Assert.Equal("2.5", frm.Flx.TextMatrix(RowOf(frm.Flx, 2, "P00012"), 4))
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Octroi Updates Sucessfully", Ui.Messages)
        Assert.Equal(ProductCount(), BusServices.Db.GetDataSet("O", "SELECT * FROM SndHoProductOctroi").Tables(0).Rows.Count)
        Dim ds As DataSet = BusServices.Db.GetDataSet("O", "SELECT * FROM SndHoProductOctroi WHERE PROD_ID = 'P00012'")
        Assert.Equal(1, ds.Tables(0).Rows.Count)
        Assert.Equal(2.5, CDbl(ds.Tables(0).Rows(0)("OCTROI")))
        Assert.Equal("D0001", ds.Tables(0).Rows(0)("ACC_ID"))

        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.cmdGetCustomers.PerformClick()
        Ui.Pick(frm.CmbCustomer, "ABC CHEMISTS")
        frm.CmdView.PerformClick()
        ' Viewing again shows P00011 at 2.5 as well, so the apply reached every row and not only
        ' P00012.
        Assert.Equal("2.5", frm.Flx.TextMatrix(RowOf(frm.Flx, 2, "P00011"), 4))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductMappingSetsWhatALocationMayInvoice()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As frmProductMapping = OpenProductMapping()
        ' With a single team the team combo is already set to PHARMA.
        Assert.Equal("PHARMA", frm.cmbTeam.Text)
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")     ' one of several locations
        frm.cmdView.PerformClick()
        Assert.Equal(1 + ProductCount(), frm.flx.Rows)
        ' Column 9 holds the name and column 10 the id; rows are ordered by name, so a product
        ' from the seeded database comes first.
        Assert.Equal("AMOXYCILLIN 250MG CAP", frm.flx.TextMatrix(1, 9))     ' by name
        Dim intRow As Integer = RowOf(frm.flx, 10, "P00012")
        Assert.Equal("AZITHROMYCIN 500 TAB", frm.flx.TextMatrix(intRow, 9))
        frm.CmdEdit.PerformClick()
        ' In edit mode a double click on column 11 sets the invoice flag of that row to "Y".
        DoubleClickCell(frm.flx, intRow, 11)
        Assert.Equal("Y", frm.flx.TextMatrix(intRow, 11))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The save writes one rights row per listed product. The untouched P00011 is stored with
        ' "N" and the double-clicked P00012 with "Y".
        Assert.Equal(ProductCount(), BusServices.Db.GetDataSet("R", "SELECT * FROM SndHoProductRights").Tables(0).Rows.Count)
        Dim ds As DataSet = BusServices.Db.GetDataSet("R", "SELECT * FROM SndHoProductRights WHERE PROD_ID IN ('P00011', 'P00012') ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("N", ds.Tables(0).Rows(0)("INV"))
        Assert.Equal("Y", ds.Tables(0).Rows(1)("INV"))
        Assert.Equal("HDOF", ds.Tables(0).Rows(1)("LOC_ID"))

        ' The YES view lists only rows flagged "Y", so only P00012 appears, below the caption row.
        frm.cmbViewType.Text = "YES"
        frm.cmdView.PerformClick()
        Assert.Equal(2, frm.flx.Rows)
        Assert.Equal("P00012", frm.flx.TextMatrix(1, 10))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductCstSetsRatesIntoAnotherState()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As frmProductCST = OpenProductCst()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbState, "MAHARASHTRA")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        Assert.Contains("Location-State and To-State cannot be same.", Ui.Messages)

        Ui.Pick(frm.cmbState, "GUJARAT")
        frm.CmdApplyToAll.PerformClick()
        Assert.Equal(1 + ProductCount(), frm.flxTax.Rows)
        frm.CmdEdit.PerformClick()
        frm.txtCST.Text = "2"
        ' In this test the Yes is given before Apply, and Save is clicked after it.
        Ui.Answer("Yes")
        frm.cmdApply.PerformClick()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(ProductCount(), BusServices.Db.GetDataSet("C", "SELECT * FROM SndHoProductCST").Tables(0).Rows.Count)
        Dim ds As DataSet = BusServices.Db.GetDataSet("C", "SELECT * FROM SndHoProductCST WHERE PROD_ID = 'P00011'")
        Assert.Equal(1, ds.Tables(0).Rows.Count)
        Assert.Equal(2.0, CDbl(ds.Tables(0).Rows(0)("CST_RATE")))
        Assert.Equal("GJ", ds.Tables(0).Rows(0)("STATE_ID"))

        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbState, "GUJARAT")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        ' Viewing again reads the saved rate back into column 4 as "2".
        Assert.Equal("2", frm.flxTax.TextMatrix(RowOf(frm.flxTax, 2, "P00011"), 4))
        frm.Close()
    End Sub

    ''' <summary>While the rates are edited the location and division stay locked, so the edited rates are saved under the viewed ones; after the save the head office may pick again.</summary>
    <Fact>
    Public Sub ProductCstEditKeepsTheViewedLocationAndDivision()
        Ui.Login()
        SeedProductsAndCustomer()
        ' A second team, L02, is added, but PHARMA is still picked by name below.
        Ui.Exec("INSERT INTO SndHoLob VALUES ('L02', 'GENERICS', 'C01')")
        Dim frm As frmProductCST = OpenProductCst()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbState, "GUJARAT")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        frm.CmdEdit.PerformClick()
        ' During Edit the location and division combos are disabled; they are enabled again once
        ' the save has finished.
        Assert.False(frm.cmbLocation.Enabled)
        Assert.False(frm.cmbDivision.Enabled)
        frm.txtCST.Text = "3"
        Ui.Answer("Yes")
        frm.cmdApply.PerformClick()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(3.0, CDbl(BusServices.Db.Scalar("SELECT CST_RATE FROM SndHoProductCST WHERE LOC_ID = 'HDOF' AND PROD_ID = 'P00011'")))
        Assert.True(frm.cmbLocation.Enabled)
        Assert.True(frm.cmbDivision.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductOctroiStoresAnOctroiAppliedTwice()
        Ui.Login()
        SeedProductsAndCustomer()
        Dim frm As frmProductOctroi = OpenProductOctroi()
        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.cmdGetCustomers.PerformClick()
        Ui.Pick(frm.CmbCustomer, "ABC CHEMISTS")
        frm.CmdView.PerformClick()
        frm.CmdEdit.PerformClick()
        frm.txtOctroiPer.Text = "3"
        Ui.Answer("Yes")
        frm.CmdView.PerformClick()      ' Apply, and Apply again before saving
        frm.CmdView.PerformClick()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Octroi Updates Sucessfully", Ui.Messages)
        Assert.Equal(3.0, CDbl(BusServices.Db.Scalar("SELECT OCTROI FROM SndHoProductOctroi WHERE PROD_ID = 'P00012'")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductMappingSavesTheFlagsOfAProductWithoutATeam()
        Ui.Login()
        SeedProductsAndCustomer()
        BusServices.Db.Execute("INSERT INTO SndHoLob VALUES ('L02', 'GENERICS', 'C01')")
        Dim frm As frmProductMapping = OpenProductMapping()
        ' With two teams the team combo starts with nothing selected, and the listed rows carry
        ' their team id in column 4.
        Assert.Equal(-1, frm.cmbTeam.SelectedIndex)     ' two teams: none is picked
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbProd_Name, "AZITHROMYCIN 500 TAB")
        frm.cmdView.PerformClick()
        Dim intRow As Integer = RowOf(frm.flx, 4, "L01")
        frm.CmdEdit.PerformClick()
        frm.flx.Row = intRow
        ' In edit mode a space on column 9 leaves the name as it is, while a space on column 11
        ' sets the invoice flag that the save stores.
        frm.flx.Col = 9                                 ' the space bar on the product's name changes nothing
        Ui.Raise(frm.flx, "OnKeyPress", New KeyPressEventArgs(" "c))
        Assert.Equal("AZITHROMYCIN 500 TAB", frm.flx.TextMatrix(intRow, 9))
        frm.flx.Col = 11                                ' and sets the Active flag
        Ui.Raise(frm.flx, "OnKeyPress", New KeyPressEventArgs(" "c))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Only the row for product, team and location together is checked: it exists once and has
        ' INV "Y".
        Dim ds As DataSet = BusServices.Db.GetDataSet("R", "SELECT * FROM SndHoProductRights WHERE PROD_ID = 'P00012' AND LOB_ID = 'L01' AND LOC_ID = 'HDOF'")
        Assert.Equal(1, ds.Tables(0).Rows.Count)
        Assert.Equal("Y", ds.Tables(0).Rows(0)("INV"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProductCstAtADepotSavesUnderTheViewedStateAndViewsAgain()
        Ui.LoginAtDepot()
        SeedProductsAndCustomer()
        Dim frm As frmProductCST = OpenProductCst()
        Ui.Pick(frm.cmbState, "GUJARAT")
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        frm.CmdEdit.PerformClick()
        Assert.False(frm.cmbState.Enabled)              ' the viewed rates go to the viewed state
        frm.txtCST.Text = "4"
        Ui.Answer("Yes")
        frm.cmdApply.PerformClick()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("GJ", BusServices.Db.Scalar("SELECT STATE_ID FROM SndHoProductCST WHERE LOC_ID = 'PNDP' AND PROD_ID = 'P00011'"))

        Ui.Pick(frm.cmbState, "GUJARAT")                ' the depot's own location stays chosen
        Ui.Pick(frm.cmbDivision, "PHARMA")
        frm.CmdApplyToAll.PerformClick()
        Assert.Equal(1 + ProductCount(), frm.flxTax.Rows)
        Assert.Equal("4", frm.flxTax.TextMatrix(RowOf(frm.flxTax, 2, "P00011"), 4))
        frm.Close()
    End Sub

End Class

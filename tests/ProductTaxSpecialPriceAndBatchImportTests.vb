' Drives three forms through their controls and then checks the tables they write: the product tax
' details form, the special price form and the batch import form. Each helper that opens a form
' logs in, seeds the two test products, shows the form and pumps the UI, in that order. The tests
' then follow the order the forms expect. For tax and prices that is pick the location, view,
' Edit, tick or type, Apply, answer Yes, Save and pump. For imports it is View, Validate and
' Import. Results are read back through BusServices.Db, and the messages the forms showed are read
' from Ui.Messages.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Product tax details, special (institutional) prices and batch imports.</summary>
<Collection("UI")>
Public Class ProductTaxSpecialPriceAndBatchImportTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every fact, so each test starts on a new
    ''' database and may seed the same ids again.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Seeds two active products, ids LT001 and LT002 with codes LTPARA and LTAMOX, under company
    ''' C01 and team L01. The grids are searched by the ids and the batch sheets refer to the
    ''' products by code.
    ''' </summary>
    Private Sub SeedProducts()
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM, ISACTIVE) VALUES " &
            "('C01', 'L01', 'LT001', 'LTPARA', 'PARACETAMOL 500 TAB', 'STRIP', 'Y'), ('C01', 'L01', 'LT002', 'LTAMOX', 'AMOXYCILLIN 250 CAP', 'STRIP', 'Y')")
    End Sub

    ''' <summary>
    ''' Logs in before seeding and sets strMnuItem before Show, as every opener here does. Pump runs
    ''' after Show so that the form has loaded before the test touches its combos.
    ''' </summary>
    Private Function OpenProdInfo() As FrmProdInfo
        Ui.Login()
        SeedProducts()
        Dim Obj As New FrmProdInfo
        Obj.strMnuItem = "mnuProductTax"
        Obj.Text = "Product Tax Details Master"
        Obj.Show()
        Ui.Pump()
        Return Obj
    End Function

    ''' <summary>The grid row of a product (column 4 holds its id).</summary>
    Private Function GridRow(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal strProdId As String) As Integer
        ' Starts at row 1 because row 0 holds the column captions, as the check of "Entry Tax (%)"
        ' in row 0 shows. The first exact match in column 4 wins. A missing id throws, so the test
        ' fails at the lookup instead of writing into a row that is not there.
        For r As Integer = 1 To flx.Rows - 1
            If flx.TextMatrix(r, 4) = strProdId Then Return r
        Next
        Throw New ArgumentException(strProdId & " is not in the grid")
    End Function

    ''' <summary>
    ''' Views HEAD OFFICE (id HDOF in column 2) and sets LST on both products through Apply. It
    ''' types GST, entry tax and the on-MRP flag into LT002's cells, then saves, views again and
    ''' moves LST from 5 to 12 by the old-rate path.
    ''' </summary>
    <Fact>
    Public Sub ProdInfoSetsTaxRatesOfALocationsProducts()
        Dim frm As FrmProdInfo = OpenProdInfo()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Commit(frm.cmbLocation)
        frm.cmdTeamDataView.PerformClick()
        Assert.Equal("Entry Tax (%)", frm.flxTax.TextMatrix(0, 25))
        ' The rows are looked up by id because the test does not fix the order the grid lists
        ' products in.
        Dim r1 As Integer = GridRow(frm.flxTax, "LT001"), r2 As Integer = GridRow(frm.flxTax, "LT002")
        Assert.Equal("HDOF", frm.flxTax.TextMatrix(r1, 2))

        ' LST 5 on both products through Apply (old rate blank = the rows ticked in "Select").
        frm.CmdEdit.PerformClick()
        Ui.Pick(frm.cmbTaxType, "LST")
        ' Column 26 is the "Select" tick while other taxes exist; with SndHoOtherTax empty the
        ' same tick sits in column 25, as the last ProdInfo test shows.
        frm.flxTax.TextMatrix(r1, 26) = "Y"
        frm.flxTax.TextMatrix(r2, 26) = "Y"
        ' txtOldTax stays blank, so Apply puts the new rate 5 on the ticked rows only.
        frm.txtNewTax.Text = "5"
        frm.cmdApply.PerformClick()
        ' GST and the entry tax on the second product only, as typed into its cells.
        frm.flxTax.TextMatrix(r2, 22) = "6.00"
        ' These cells are written straight into TextMatrix without the cell editor. The save reads
        ' them back from the grid: column 22 lands in CGST, column 25 in Tax2 and column 14 ("Y")
        ' in TaxOnMrp.
        frm.flxTax.TextMatrix(r2, 23) = "6.00"
        frm.flxTax.TextMatrix(r2, 25) = "1.50"
        frm.flxTax.TextMatrix(r2, 14) = "Y"
        ' The Yes is given before the Save click, which is the click that asks for confirmation.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Both rows were changed, LT001 by Apply alone and LT002 by Apply and its typed cells, so
        ' the message counts 2.
        Assert.Contains("Tax details saved for 2 product(s).", Ui.Messages)
        ' ORDER BY PROD_ID puts LT001 in Rows(0) and LT002 in Rows(1), which the checks below
        ' index by.
        Dim ds As DataSet = BusServices.Db.GetDataSet("I", "SELECT * FROM SndHoProdInfo WHERE PROD_ID LIKE 'LT%' ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(5.0, CDbl(ds.Tables(0).Rows(0)("LocalTaxRate")))
        ' LT001 only received the LST rate, so its CGST stays 0.
        Assert.Equal(0.0, CDbl(ds.Tables(0).Rows(0)("CGST")))
        Assert.Equal(6.0, CDbl(ds.Tables(0).Rows(1)("CGST")))
        Assert.Equal(1.5, CDbl(ds.Tables(0).Rows(1)("Tax2")))
        Assert.Equal("Y", ds.Tables(0).Rows(1)("TaxOnMrp"))
        Assert.Equal("HDOF", ds.Tables(0).Rows(1)("LOC_ID"))

        ' Listed again from what was saved; then the old-rate path changes 5 to 12 on every row.
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        ' Viewing again reloads the grid from SndHoProdInfo. Column 7 shows the saved LST as
        ' "5.00", with two decimals.
        frm.cmdTeamDataView.PerformClick()
        r2 = GridRow(frm.flxTax, "LT002")
        Assert.Equal("5.00", frm.flxTax.TextMatrix(r2, 7))
        Assert.Equal("6.00", frm.flxTax.TextMatrix(r2, 22))
        Assert.Equal("1.50", frm.flxTax.TextMatrix(r2, 25))
        ' In this pass the tax type is picked before Edit and no row is ticked. The old rate 5
        ' picks the rows instead: both rows hold 5, so both become 12.
        Ui.Pick(frm.cmbTaxType, "LST")
        frm.CmdEdit.PerformClick()
        frm.txtOldTax.Text = "5"
        frm.txtNewTax.Text = "12"
        frm.cmdApply.PerformClick()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' COUNT(*) comes back as a Long, hence 2L rather than 2.
        Assert.Equal(2L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProdInfo WHERE LocalTaxRate = 12"))
        frm.Close()
    End Sub

    ''' <summary>
    ''' Each guard is hit in turn: view with no location or product, Apply with no tax type, then
    ''' Apply with a type but no ticked row and no old rate. The empty table proves that none of the
    ''' refused steps wrote anything.
    ''' </summary>
    <Fact>
    Public Sub ProdInfoAsksForALocationOrProductAndATax()
        Dim frm As FrmProdInfo = OpenProdInfo()
        frm.cmdTeamDataView.PerformClick()
        Assert.Contains("Please Select Location or Product", Ui.Messages)
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.cmdTeamDataView.PerformClick()
        frm.CmdEdit.PerformClick()
        frm.txtNewTax.Text = "5"
        frm.cmdApply.PerformClick()
        Assert.Contains("Select a Tax.", Ui.Messages)
        Ui.Pick(frm.cmbTaxType, "SC")
        frm.cmdApply.PerformClick()
        Assert.Contains("Select atleast 1 product for which to update the tax", Ui.Messages)
        Assert.Equal(0L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProdInfo"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProdInfoListsTheProductsOfAnAnalysisValue()
        ' The analysis value AN1 under attribute A01 is given to LT001 only. It is inserted before
        ' the form opens, so the form's lists see it on load.
        BusServices.Db.Execute("INSERT INTO SndHoProdAnalysis (PROD_ANAL_ID, PROD_ANAL_NAME, PROD_ATTB_ID) VALUES ('AN1', 'ANALGESIC', 'A01')")
        BusServices.Db.Execute("INSERT INTO SndHoProductAttb VALUES ('LT001', 'A01', 'AN1')")
        Dim frm As FrmProdInfo = OpenProdInfo()
        frm.cmbAttributeName.SelectedValue = "A01"
        Ui.Commit(frm.cmbAttributeName)
        ' Choosing the attribute fills the analysis combo with its values; A01 has exactly one,
        ' AN1.
        Assert.Equal(1, frm.cmbAnalysisName.Items.Count)
        frm.cmbAnalysisName.SelectedValue = "AN1"
        Ui.Commit(frm.cmbAnalysisName)
        ' One item per location, all of the one product with that analysis value.
        Assert.NotEmpty(frm.CmbProdName.Items)
        ' The items are read late-bound through col3, which carries the product id. Every item
        ' must be LT001 even though there is one item per location.
        For Each objItem As Object In frm.CmbProdName.Items
            Assert.Equal("LT001", CStr(objItem.col3))
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub ProdInfoSavesForALocationWithoutOtherTaxes()
        ' With no other taxes the grid has fewer tax columns, so the Select tick moves to column
        ' 25.
        BusServices.Db.Execute("DELETE FROM SndHoOtherTax")
        Dim frm As FrmProdInfo = OpenProdInfo()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.cmdTeamDataView.PerformClick()
        ' With no other taxes the "Select" column is column 25.
        frm.CmdEdit.PerformClick()
        Ui.Pick(frm.cmbTaxType, "LST")
        ' Only LT001 is ticked, so only its LocalTaxRate becomes 5.
        frm.flxTax.TextMatrix(GridRow(frm.flxTax, "LT001"), 25) = "Y"
        frm.txtNewTax.Text = "5"
        frm.cmdApply.PerformClick()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(5.0, CDbl(BusServices.Db.Scalar("SELECT LocalTaxRate FROM SndHoProdInfo WHERE PROD_ID = 'LT001'")))
        frm.Close()
    End Sub

    ''' <summary>A double click on a data cell of the grid, as the mouse gives it.</summary>
    Private Sub DoubleClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        ' Row and Col make the target cell current first, because CellLeft and CellTop report the
        ' position of the current cell.
        flx.Row = intRow
        flx.Col = intCol
        ' CellLeft and CellTop are in twips. Integer division by 15 turns them into pixels at 15
        ' twips per pixel, and +3 moves the point just inside the cell. For example, CellLeft 1200
        ' and CellTop 480 give the point (83, 35).
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, flx.CellLeft \ 15 + 3, flx.CellTop \ 15 + 3, 0)
        ' The mouse-down comes before the double click, in the order a real mouse produces them,
        ' so the grid knows which cell was hit.
        Raise(flx, "OnMouseDown", e)
        DoubleClick(flx)
    End Sub

    Private Function OpenRateInsti() As frmRateInsti
        Ui.Login()
        SeedProducts()
        ' Customer LTC01 (type D) and institution LTD01 both belong to HDOF. They are what the
        ' customer and doctor combos offer after HEAD OFFICE is chosen below.
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOB_ID, LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('C01', 'L01', 'HDOF', 'LTC01', 'LTC01', 'LT CITY HOSPITAL', 'D')")
        BusServices.Db.Execute("INSERT INTO SndInstitution (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, STATUS) VALUES ('LTD01', 'C01', 'HDOF', 'LTD01', 'DR LT RAO', 'Y')")
        Dim Obj As New frmRateInsti
        Obj.strMnuItem = "mnuSpecialPrice"
        Obj.Text = "Special Price Master"
        Obj.Show()
        Ui.Pump()
        Ui.Pick(Obj.cmbPlantName, "HEAD OFFICE")
        ' Picking the plant alone is followed by raising Validated, as if focus had left the
        ' combo. The tests then expect the customer and doctor lists to be filled.
        Raise(Obj.cmbPlantName, "OnValidated")
        Return Obj
    End Function

    ''' <summary>Puts a product and its price on a row of the price grid, as the row's editors do.</summary>
    Private Sub EnterPrice(ByVal frm As frmRateInsti, ByVal intRow As Integer, ByVal strProduct As String, ByVal strPrice As String)
        ' Rows counts the caption row, so data row n needs Rows = n + 1. The grid is grown only
        ' when it is short, never shrunk.
        If frm.flxInstPrice.Rows <= intRow Then frm.flxInstPrice.Rows = intRow + 1
        ' The row is made current before the product and price are given, since the editors act on
        ' the grid's current row.
        frm.flxInstPrice.Row = intRow
        Ui.Pick(frm.cmbProd_name, strProduct)
        frm.txtInstPrice.Text = strPrice
    End Sub

    ''' <summary>
    ''' Saves a two-product list for customer LTC01, institution LTD01 and reference Q-17. It then
    ''' finds the list, opens it by double click, changes LT002's price and checks that the save
    ''' replaced the list rather than adding to it.
    ''' </summary>
    <Fact>
    Public Sub RateInstiSavesFindsAndEditsASpecialPriceList()
        Dim frm As frmRateInsti = OpenRateInsti()
        Ui.Pick(frm.cmbInstName, "LT CITY HOSPITAL")
        Ui.Pick(frm.cmbDoctorName, "DR LT RAO")
        frm.TxtRefNo.Text = "Q-17"
        frm.CmdEdit.PerformClick()
        ' The valid-to date is set after Edit, 30 days after the from date.
        frm.mskUpTo.Value = frm.mskFrom.Value.AddDays(30)
        EnterPrice(frm, 1, "PARACETAMOL 500 TAB", "12.5")
        EnterPrice(frm, 2, "AMOXYCILLIN 250 CAP", "8")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Special Prices Saved Successfully for 2 product(s).", Ui.Messages)
        ' Ordered by PROD_ID, so Rows(0) is LT001 at 12.5 and Rows(1) is LT002. The customer is
        ' stored in ACC_ID and the doctor pick in INST_ID.
        Dim ds As DataSet = BusServices.Db.GetDataSet("P", "SELECT * FROM SndHoInstPrice ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(12.5, CDbl(ds.Tables(0).Rows(0)("INST_PRICE")))
        Assert.Equal("LTC01", ds.Tables(0).Rows(0)("ACC_ID"))
        Assert.Equal("LTD01", ds.Tables(0).Rows(1)("INST_ID"))
        Assert.Equal("Q-17", ds.Tables(0).Rows(1)("REF_NO"))

        ' Found again, opened from the list, a price changed and saved over the list.
        Ui.Pick(frm.cmbPlantName, "HEAD OFFICE")
        ' Find needs the plant, customer and doctor chosen again, with the plant validated first
        ' as in OpenRateInsti.
        Raise(frm.cmbPlantName, "OnValidated")
        Ui.Pick(frm.cmbInstName, "LT CITY HOSPITAL")
        Ui.Pick(frm.cmbDoctorName, "DR LT RAO")
        frm.CmdFind.PerformClick()
        ' Two rows means the caption plus one entry: the two products were saved as a single list,
        ' and column 8 shows its reference.
        Assert.Equal(2, frm.FlxList.Rows)
        Assert.Equal("Q-17", frm.FlxList.TextMatrix(1, 8))
        DoubleClickCell(frm.FlxList, 1, 3)
        ' Opening the list loads the caption row and both products. LT002 (AMOXYCILLIN) comes
        ' first, with its price shown as "8.00" in column 7.
        Assert.Equal(3, frm.flxInstPrice.Rows)
        Assert.Equal("AMOXYCILLIN 250 CAP", frm.flxInstPrice.TextMatrix(1, 2))
        Assert.Equal("8.00", frm.flxInstPrice.TextMatrix(1, 7))
        frm.CmdEdit.PerformClick()
        frm.flxInstPrice.Row = 1
        frm.txtInstPrice.Text = "7.25"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The count stays 2 after the second save, so LT002's row was rewritten at 7.25 and no row
        ' was added.
        Assert.Equal(2L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoInstPrice"))
        Assert.Equal(7.25, CDbl(BusServices.Db.Scalar("SELECT INST_PRICE FROM SndHoInstPrice WHERE PROD_ID = 'LT002'")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RateInstiSavesAQuotedListWithoutADoctor()
        ' This parameter makes the reference number mandatory at HDOF; the list is saved with a
        ' reference but no doctor.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE LOC_ID = 'HDOF' AND PARAM_ID = 'gblnIsRefNoMandatoryForSPPriceandPDCN'")
        Dim frm As frmRateInsti = OpenRateInsti()
        Ui.Pick(frm.cmbInstName, "LT CITY HOSPITAL")
        frm.TxtRefNo.Text = "Q-18"
        frm.CmdEdit.PerformClick()
        frm.mskUpTo.Value = frm.mskFrom.Value.AddDays(30)
        EnterPrice(frm, 1, "PARACETAMOL 500 TAB", "12.5")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Special Prices Saved Successfully for 1 product(s).", Ui.Messages)
        ' With no doctor picked, the row is stored with a blank INST_ID.
        Assert.Equal("", BusServices.Db.Scalar("SELECT INST_ID FROM SndHoInstPrice WHERE REF_NO = 'Q-18'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RateInstiListsDoctorsOnceADivisionIsChosen()
        ' Pricing by division is switched on at HDOF. The division is picked and validated before
        ' the customer and doctor are picked. No assertion follows, so the picks themselves are
        ' what this test exercises.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE LOC_ID = 'HDOF' AND PARAM_ID = 'gblnLobwiseSpecialPrice'")
        Dim frm As frmRateInsti = OpenRateInsti()
        Ui.Pick(frm.cmbDivision, "PHARMA")
        Raise(frm.cmbDivision, "OnValidated")
        Ui.Pick(frm.cmbInstName, "LT CITY HOSPITAL")
        Ui.Pick(frm.cmbDoctorName, "DR LT RAO")
        frm.Close()
    End Sub

    <Fact>
    Public Sub RateInstiListsTheDepotsCustomersWhenDivisionPricingIsFalse()
        ' The parameter is set to False at the depot PNDP, and customer LTC02 is placed at PNDP.
        ' The test then checks that the depot's own customer can be picked after a depot login.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = 'False' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gblnLobwiseSpecialPrice'")
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOB_ID, LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('C01', 'L01', 'PNDP', 'LTC02', 'LTC02', 'LT DEPOT CLINIC', 'D')")
        Ui.LoginAtDepot()
        ' strMnuItem is set in the initializer, still before Show as the other openers do.
        Dim frm As New frmRateInsti With {.strMnuItem = "mnuSpecialPrice"}
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbInstName, "LT DEPOT CLINIC")
        frm.Close()
    End Sub

    <Fact>
    Public Sub RateInstiWantsACustomerAndPrices()
        ' No customer is picked. The blank price is reported first, naming row 1. Once a price of
        ' 10 is typed, the save stops on the missing customer instead, and nothing reaches
        ' SndHoInstPrice.
        Dim frm As frmRateInsti = OpenRateInsti()
        frm.CmdEdit.PerformClick()
        frm.mskUpTo.Value = frm.mskFrom.Value.AddDays(30)
        EnterPrice(frm, 1, "PARACETAMOL 500 TAB", "")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        ' The whole text must match one message, including the spaces before each vbCrLf.
        Assert.Contains("Price not entered " & vbCrLf & "for Product : PARACETAMOL 500 TAB" & vbCrLf & "in Row :1 Column : Price", Ui.Messages)
        frm.txtInstPrice.Text = "10"
        frm.CmdSave.PerformClick()
        Assert.Contains("Please select Customer Name", Ui.Messages)
        Assert.Equal(0L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoInstPrice"))
        frm.Close()
    End Sub

    ''' <summary>Writes a sheet as the Excel stand-in saves one: tab-separated text, the first line the column names.</summary>
    Private Function WriteSheet(ByVal ParamArray strLines() As String) As String
        ' A new GUID in "N" form (32 hex digits, no hyphens) keeps each sheet's name unique in the
        ' temp folder. The .xls name holds plain text.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-sheet-" & Guid.NewGuid().ToString("N") & ".xls")
        ' Every "|" becomes a tab, the lines are joined with CRLF, and a last CRLF ends the file.
        ' "A|B" is written as "A", a tab, "B" and CRLF. Encoding.UTF8 also writes a byte-order
        ' mark.
        IO.File.WriteAllText(strFile, String.Join(vbCrLf, strLines).Replace("|", vbTab) & vbCrLf, Text.Encoding.UTF8)
        Return strFile
    End Function

    ''' <summary>
    ''' Follows the same order as the other openers: login, then the product seed the sheets' codes
    ''' refer to, then Show and Pump.
    ''' </summary>
    Private Function OpenBatchImport() As FrmBatchImport
        Ui.Login()
        SeedProducts()
        Dim frmBtchImport As New FrmBatchImport
        frmBtchImport.strMnuItem = "mnuBatchImport"
        frmBtchImport.Text = "Batch Import"
        frmBtchImport.Show()
        Ui.Pump()
        Return frmBtchImport
    End Function

    ''' <summary>
    ''' The header line of every sheet. Each data line must give these eleven fields in this order;
    ''' an empty field, such as UED on the LTAMOX line, is still a field.
    ''' </summary>
    Private Const BATCH_COLUMNS As String = "PROD_CODE|STATE|BATCH_NO|MRP|UED|NRP|PTR|PTS|PTD|PIN|SUPP_CODE"

    <Fact>
    Public Sub BatchImportCreatesTheSheetsBatchesAndRates()
        Dim frm As FrmBatchImport = OpenBatchImport()
        ' The first line names the state in full and the second gives it as MH; both lines pass
        ' validation.
        frm.txtFileName.Text = WriteSheet(BATCH_COLUMNS, "LTPARA|MAHARASHTRA|LTB01|25.5|0|22|20.4|19|18|17|S01", "LTAMOX|MH|LTB02|60||52|50|48|45|44|S01")
        frm.cmdView.PerformClick()
        ' View shows the two data lines; the header line is not a row.
        Assert.Equal(2, frm.dgrdHeader.RowCount)
        frm.cmdValidate.PerformClick()
        ' An empty lblMsg together with an enabled Import button is what a clean validation
        ' leaves.
        Assert.Equal("", frm.lblMsg.Text)
        Assert.True(frm.cmdImport.Enabled)
        frm.cmdImport.PerformClick()
        ' One batch and one rate per sheet row at every location of the state (HDOF, PNB1 and any MH location other areas seed).
        Dim lngRows As Long = 2L * CLng(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoLocation WHERE COM_ID = 'C01' AND LOC_STATE = 'MH'"))
        ' Each sheet line creates a batch and a rate at every C01 location in state MH, so both
        ' counts are 2 times the number of those locations. For example, 3 MH locations give 6
        ' batches and 6 rates.
        Assert.Contains("Batch Import Completed Successfully." & vbCrLf & lngRows & " batch(es) and " & lngRows & " batch rate(s) created.", Ui.Messages)
        Assert.Equal(lngRows, CLng(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE BATCH_ID IN ('LTB01', 'LTB02')")))
        Assert.Equal(lngRows, CLng(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndBatchRate WHERE BATCH_ID IN ('LTB01', 'LTB02')")))
        Dim ds As DataSet = BusServices.Db.GetDataSet("R", "SELECT * FROM SndBatchRate WHERE LOC_ID = 'HDOF' AND BATCH_ID LIKE 'LTB%' ORDER BY BATCH_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("LT001", ds.Tables(0).Rows(0)("PROD_ID"))
        Assert.Equal(25.5, CDbl(ds.Tables(0).Rows(0)("MRP")))
        ' RATE1 comes from the PTR field (20.4) and is compared to 4 decimal places because it is
        ' a Double.
        Assert.Equal(20.4, CDbl(ds.Tables(0).Rows(0)("RATE1")), 4)
        ' RATE2 of LTB02 is its PTS field, 48.
        Assert.Equal(48.0, CDbl(ds.Tables(0).Rows(1)("RATE2")))
        Assert.Equal("MH", ds.Tables(0).Rows(1)("STATE_ID"))
        ' The batch at PNB1, a second MH location, carries the sheet's supplier code.
        Assert.Equal("S01", BusServices.Db.Scalar("SELECT SUPP_CODE FROM SndBatch WHERE LOC_ID = 'PNB1' AND BATCH_ID = 'LTB02'"))

        ' The same sheet again: every row is now a duplicate, and Import stays off.
        frm.cmdView.PerformClick()
        ' Nothing is imported on this run. Every line now matches a saved batch, so Import stays
        ' disabled and row 0 is painted Thistle.
        frm.cmdValidate.PerformClick()
        Assert.False(frm.cmdImport.Enabled)
        Assert.Equal(Drawing.Color.Thistle, frm.dgrdHeader.Rows(0).DefaultCellStyle.BackColor)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchImportFlagsAnUnknownProductAndABadPrice()
        Dim frm As FrmBatchImport = OpenBatchImport()
        ' The first line names an unknown product code and the second has a negative MRP. Each bad
        ' cell is painted Wheat, and the label shows the MRP message.
        frm.txtFileName.Text = WriteSheet(BATCH_COLUMNS, "NOSUCH|MAHARASHTRA|LTB03|25|0|22|20|19|18|17|S01", "LTPARA|MAHARASHTRA|LTB04|-5|0|22|20|19|18|17|S01")
        frm.cmdView.PerformClick()
        frm.cmdValidate.PerformClick()
        Assert.False(frm.cmdImport.Enabled)
        Assert.Equal(Drawing.Color.Wheat, frm.dgrdHeader.Rows(0).Cells("PROD_CODE").Style.BackColor)
        Assert.Equal(Drawing.Color.Wheat, frm.dgrdHeader.Rows(1).Cells("MRP").Style.BackColor)
        Assert.Equal("Please Check MRP.", frm.lblMsg.Text)
        ' Validation failed, so no LTB batch was written.
        Assert.Equal(0L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE BATCH_ID LIKE 'LTB%'"))
        frm.Close()
    End Sub

End Class

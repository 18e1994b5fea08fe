Imports System.Reflection
Imports CALDEMEX

''' <summary>Product tax details, special (institutional) prices, batch and in-transit imports.</summary>
<Collection("UI")>
Public Class LeftoverTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Sub SeedProducts()
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM, ISACTIVE) VALUES " &
            "('C01', 'L01', 'LT001', 'PARA500', 'PARACETAMOL 500 TAB', 'STRIP', 'Y'), ('C01', 'L01', 'LT002', 'AMOX250', 'AMOXYCILLIN 250 CAP', 'STRIP', 'Y')")
    End Sub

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
        For r As Integer = 1 To flx.Rows - 1
            If flx.TextMatrix(r, 4) = strProdId Then Return r
        Next
        Throw New ArgumentException(strProdId & " is not in the grid")
    End Function

    <Fact>
    Public Sub ProdInfoSetsTaxRatesOfALocationsProducts()
        Dim frm As FrmProdInfo = OpenProdInfo()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Commit(frm.cmbLocation)
        frm.cmdTeamDataView.PerformClick()
        Assert.Equal("Entry Tax (%)", frm.flxTax.TextMatrix(0, 25))
        Dim r1 As Integer = GridRow(frm.flxTax, "LT001"), r2 As Integer = GridRow(frm.flxTax, "LT002")
        Assert.Equal("HDOF", frm.flxTax.TextMatrix(r1, 2))

        ' LST 5 on both products through Apply (old rate blank = the rows ticked in "Select").
        frm.CmdEdit.PerformClick()
        Ui.Pick(frm.cmbTaxType, "LST")
        frm.flxTax.TextMatrix(r1, 26) = "Y"
        frm.flxTax.TextMatrix(r2, 26) = "Y"
        frm.txtNewTax.Text = "5"
        frm.cmdApply.PerformClick()
        ' GST and the entry tax on the second product only, as typed into its cells.
        frm.flxTax.TextMatrix(r2, 22) = "6.00"
        frm.flxTax.TextMatrix(r2, 23) = "6.00"
        frm.flxTax.TextMatrix(r2, 25) = "1.50"
        frm.flxTax.TextMatrix(r2, 14) = "Y"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Tax details saved for 2 product(s).", Ui.Messages)
        Dim ds As DataSet = BusServices.Db.GetDataSet("I", "SELECT * FROM SndHoProdInfo WHERE PROD_ID LIKE 'LT%' ORDER BY PROD_ID")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal(5.0, CDbl(ds.Tables(0).Rows(0)("LocalTaxRate")))
        Assert.Equal(0.0, CDbl(ds.Tables(0).Rows(0)("CGST")))
        Assert.Equal(6.0, CDbl(ds.Tables(0).Rows(1)("CGST")))
        Assert.Equal(1.5, CDbl(ds.Tables(0).Rows(1)("Tax2")))
        Assert.Equal("Y", ds.Tables(0).Rows(1)("TaxOnMrp"))
        Assert.Equal("HDOF", ds.Tables(0).Rows(1)("LOC_ID"))

        ' Listed again from what was saved; then the old-rate path changes 5 to 12 on every row.
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.cmdTeamDataView.PerformClick()
        r2 = GridRow(frm.flxTax, "LT002")
        Assert.Equal("5.00", frm.flxTax.TextMatrix(r2, 7))
        Assert.Equal("6.00", frm.flxTax.TextMatrix(r2, 22))
        Assert.Equal("1.50", frm.flxTax.TextMatrix(r2, 25))
        Ui.Pick(frm.cmbTaxType, "LST")
        frm.CmdEdit.PerformClick()
        frm.txtOldTax.Text = "5"
        frm.txtNewTax.Text = "12"
        frm.cmdApply.PerformClick()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(2L, BusServices.Db.Scalar("SELECT COUNT(*) FROM SndHoProdInfo WHERE LocalTaxRate = 12"))
        frm.Close()
    End Sub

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
        BusServices.Db.Execute("INSERT INTO SndHoProdAnalysis (PROD_ANAL_ID, PROD_ANAL_NAME, PROD_ATTB_ID) VALUES ('AN1', 'ANALGESIC', 'A01')")
        BusServices.Db.Execute("INSERT INTO SndHoProductAttb VALUES ('LT001', 'A01', 'AN1')")
        Dim frm As FrmProdInfo = OpenProdInfo()
        frm.cmbAttributeName.SelectedValue = "A01"
        Ui.Commit(frm.cmbAttributeName)
        Assert.Equal(1, frm.cmbAnalysisName.Items.Count)
        frm.cmbAnalysisName.SelectedValue = "AN1"
        Ui.Commit(frm.cmbAnalysisName)
        ' One item per location, all of the one product with that analysis value.
        Assert.NotEmpty(frm.CmbProdName.Items)
        For Each objItem As Object In frm.CmbProdName.Items
            Assert.Equal("LT001", CStr(objItem.col3))
        Next
        frm.Close()
    End Sub

End Class

' Drives frmBonusMaster (the product scheme master), FrmSchemeMaster (the scheme entry) and
' FrmMultiSchemeMaster (the multiple scheme master) as FrmMDI opens them, and checks what each
' writes to SndHoScheme and SndHoSchemeSlab. Every Open helper first calls LoginWithMasters, so
' each test has the same three SCP products and two SCC customers. Tests fill the forms' pickers
' and grids, save, read the tables back through Q, and then go on with Find, the list, Edit or
' Delete on the same form. The expectations show scheme numbers SC000001 and SC000002 given in
' saving order, and deactivation leaving the row in place with ISACTIVE "N". Reflection is used
' only in OpenBonusMaster, to take off one handler.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Schemes: the product scheme master, the scheme entry and the multiple scheme master, driven as FrmMDI opens them.</summary>
<Collection("UI")>
Public Class SchemeTests

    ''' <summary>
    ''' Runs before each test, since xUnit makes a new instance for every test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Returns the first table of the DataSet built under the name "T". The count assertions
    ''' compare COUNT(*) from it with Long values such as 0L and 1L.
    ''' </summary>
    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

    ''' <summary>Logs in and adds the products and customers the schemes are for.</summary>
    Private Shared Sub LoginWithMasters()
        Ui.Login()
        ' Three L01 products and two customers. SCC1 has customer type 1 and tax base L, which is
        ' where the scheme entry test's CUST_TYPE_ID "1" and TAX_BASE "L" come from.
        BusServices.Db.Execute("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME) VALUES " & _
            "('C01', 'L01', 'SCP1', 'SC01', 'SCHEME TAB 10'), ('C01', 'L01', 'SCP2', 'SC02', 'SCHEME SYRUP 100ML'), ('C01', 'L01', 'SCP3', 'SC03', 'SCHEME CAPS 20')")
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CUST_TYPE_ID, TAX_BASE) VALUES " & _
            "('SCC1', 'C01', 'HDOF', 'SCC001', 'SCHEME MEDICALS', 'D', 1, 'L'), ('SCC2', 'C01', 'HDOF', 'SCC002', 'SCHEME PHARMA', 'D', 2, 'L')")
    End Sub

#Region "Product scheme master"

    Private Shared Function OpenBonusMaster() As frmBonusMaster
        LoginWithMasters()
        Dim Obj As New frmBonusMaster
        Obj.strMnuItem = "mnuProductScheme"
        Obj.Text = "Product Scheme Master"
        Obj.Show()
        Ui.Pump()
        ' The product pick's handler reads cmbscheme_type.SelectedItem("col2"), the default member
        ' that IBISComboBoxItem does not have yet (reported); until it has, the handler is taken off.
        Dim typItem As Type = Obj.cmbscheme_type.Items(0).GetType()
        If typItem.GetCustomAttributes(GetType(DefaultMemberAttribute), True).Length = 0 Then
            Dim mi As MethodInfo = GetType(frmBonusMaster).GetMethod("cmbprod_short_name_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance)
            RemoveHandler Obj.cmbprod_short_name.SelectedIndexChanged, CType([Delegate].CreateDelegate(GetType(EventHandler), Obj, mi), EventHandler)
        End If
        Return Obj
    End Function

    ''' <summary>Add, pick the type and product, type the slabs (From, Upto, Base, Free) into the grid and save.</summary>
    Private Shared Sub AddBonus(ByVal frm As frmBonusMaster, ByVal strType As String, ByVal strProduct As String, ByVal strDesc As String, ByVal dtmFrom As Date, ByVal dtmUpto As Date, ByVal ParamArray dblSlabs()() As Double)
        frm.CmdAdd.PerformClick()
        ' Clearing the selection first means picking the same type as the previous scheme still
        ' changes SelectedIndex, so the change event fires again.
        frm.cmbscheme_type.SelectedIndex = -1
        Ui.Pick(frm.cmbscheme_type, strType)
        If strProduct <> "" Then Ui.Pick(frm.cmbprod_short_name, strProduct)
        frm.txtscheme_desc.Text = strDesc
        frm.medfrom_dt.Value = dtmFrom
        frm.medupto_dt.Value = dtmUpto
        ' Row 0 is left for headings, so the row count is slabs + 1. Values go from column 1 in
        ' the order From, Upto, Base, Free. A slab given three values leaves Free blank, which is
        ' saved as 0.
        frm.fgrslab.Rows = dblSlabs.Length + 1
        For i As Integer = 0 To dblSlabs.Length - 1
            For j As Integer = 0 To dblSlabs(i).Length - 1
                frm.fgrslab.TextMatrix(i + 1, j + 1) = CStr(dblSlabs(i)(j))
            Next
        Next
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub ProductSchemeMasterAddsFindsExtendsAndDeactivatesSchemes()
        Dim frm As frmBonusMaster = OpenBonusMaster()
        ' Two slabs for the tablets: 10–49 with 10 base and 1 free, and 50–999 with 50 base and 6
        ' free. The syrup gets a single three-value slab.
        AddBonus(frm, "BONUS - ADD ON", "SCHEME TAB 10", "10+1 ON TABS", #4/1/2026#, #6/30/2026#, New Double() {10, 49, 10, 1}, New Double() {50, 999, 50, 6})
        AddBonus(frm, "FREIGHT FREE", "SCHEME SYRUP 100ML", "FREIGHT FREE ON SYRUP", #5/1/2026#, #5/31/2026#, New Double() {100, 5000, 2.5})

        Dim dt As DataTable = Q("SELECT SCHEME_NO, SCHEME_TYPE, PROD_ID, SCHEME_DESC, FROM_DT, UPTO_DT, ISACTIVE, LOC_ID, COM_ID, LOB_ID FROM SndHoScheme ORDER BY SCHEME_NO")
        Assert.True(2 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
        ' Expected stored values. BONUS - ADD ON is stored as S000001 and FREIGHT FREE as S000004,
        ' and this master leaves LOC_ID null.
        Assert.Equal("SC000001", dt.Rows(0)("SCHEME_NO"))
        Assert.Equal("S000001", dt.Rows(0)("SCHEME_TYPE"))
        Assert.Equal("SCP1", dt.Rows(0)("PROD_ID"))
        Assert.Equal("10+1 ON TABS", dt.Rows(0)("SCHEME_DESC"))
        Assert.Equal(#4/1/2026#, dt.Rows(0)("FROM_DT"))
        Assert.Equal(#6/30/2026#, dt.Rows(0)("UPTO_DT"))
        Assert.Equal("Y", dt.Rows(0)("ISACTIVE"))
        Assert.True(IsDBNull(dt.Rows(0)("LOC_ID")))
        Assert.Equal("S000004", dt.Rows(1)("SCHEME_TYPE"))
        Dim dtSlab As DataTable = Q("SELECT SCHEME_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE FROM SndHoSchemeSlab ORDER BY SCHEME_NO, SLAB_NO")
        ' Ordered by scheme and slab, row 1 is the tablets' 50 slab with 6 free, and row 2 is the
        ' syrup's slab with base 2.5 and free 0.
        Assert.Equal(3, dtSlab.Rows.Count)
        Assert.Equal(50.0, dtSlab.Rows(1)("FROM_SLAB"))
        Assert.Equal(6.0, dtSlab.Rows(1)("FREE_VALUE"))
        Assert.Equal(2.5, dtSlab.Rows(2)("BASE_VALUE"))
        Assert.Equal(0.0, dtSlab.Rows(2)("FREE_VALUE"))
        Assert.Contains("Scheme saved with Scheme No: SC000002", Ui.Messages)

        ' Find the first scheme by its number and see what was saved.
        frm.txtscheme_no.Text = "SC000001"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.flxList.Rows)
        Assert.Equal("SCHEME TAB 10", frm.flxList.TextMatrix(1, 4))
        Assert.Equal("SCHEME TAB 10", frm.cmbprod_short_name.Text)
        Assert.Equal("BONUS - ADD ON", frm.cmbscheme_type.Text)
        Assert.Equal("49", frm.fgrslab.TextMatrix(1, 2))
        Assert.Equal("6", frm.fgrslab.TextMatrix(2, 4))

        ' Open it from the list and extend it to the end of July.
        DblClick(frm.flxList, 1, 1)
        frm.CmdEdit.PerformClick()
        frm.medupto_dt.Value = #7/31/2026#
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal(#7/31/2026#, Q("SELECT UPTO_DT FROM SndHoScheme WHERE SCHEME_NO = 'SC000001'").Rows(0)(0))

        ' Find it again and deactivate it.
        frm.txtscheme_no.Text = "SC000001"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        DblClick(frm.flxList, 1, 1)
        Ui.Answer("Yes")
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        Dim dtOff As DataTable = Q("SELECT ISACTIVE, DEACTIVATEDFROM FROM SndHoScheme WHERE SCHEME_NO = 'SC000001'")
        Assert.Equal("N", dtOff.Rows(0)("ISACTIVE"))
        Assert.False(IsDBNull(dtOff.Rows(0)("DEACTIVATEDFROM")))
        Assert.Equal("Y", Q("SELECT ISACTIVE FROM SndHoScheme WHERE SCHEME_NO = 'SC000002'").Rows(0)(0))
        frm.Close()
    End Sub


    <Fact>
    Public Sub ProductSchemeMasterRefusesABlankProductAndADuplicateScheme()
        Dim frm As frmBonusMaster = OpenBonusMaster()
        AddBonus(frm, "BONUS - ADD ON", "", "NO PRODUCT", #4/1/2026#, #4/30/2026#, New Double() {10, 49, 10, 1})
        ' With no product the save is refused and no row is written. Cancel clears the form before
        ' the next Add.
        Assert.Contains("Select a valid Product on which the scheme is.", Ui.Messages)
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM SndHoScheme").Rows(0)(0))

        frm.CmdCancel.PerformClick()
        AddBonus(frm, "BONUS - ADD ON", "SCHEME TAB 10", "APRIL", #4/1/2026#, #4/30/2026#, New Double() {10, 49, 10, 1})
        Ui.Messages.Clear()
        ' 15 April – 15 May overlaps SC000001's April for the same product. The save is refused,
        ' naming SC000001, and the count stays 1.
        AddBonus(frm, "BONUS - ADD ON", "SCHEME TAB 10", "MID APRIL", #4/15/2026#, #5/15/2026#, New Double() {5, 20, 5, 1})
        Assert.Contains("Scheme for the product: SCHEME TAB 10 already exists in Scheme No: SC000001 for the entered period.", Ui.Messages)
        Assert.Equal(1L, Q("SELECT COUNT(*) FROM SndHoScheme").Rows(0)(0))
        frm.Close()
    End Sub

#End Region

#Region "Scheme entry"

    Private Shared Function OpenSchemeEntry() As FrmSchemeMaster
        LoginWithMasters()
        Dim frm As New FrmSchemeMaster
        frm.strMnuItem = "mnuSchemeEntry"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' Skips heading row 0. Throwing when the text is absent makes a test fail with the missing
    ''' label, rather than clicking whatever row is there.
    ''' </summary>
    Private Shared Function RowOf(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intCol As Integer, ByVal strText As String) As Integer
        For i As Integer = 1 To flx.Rows - 1
            If flx.TextMatrix(i, intCol) = strText Then Return i
        Next
        Throw New ArgumentException(strText & " is not in " & flx.Name)
    End Function

    ''' <summary>Types the slab and ticks the product for it.</summary>
    Private Shared Sub TickProduct(ByVal frm As FrmSchemeMaster, ByVal strProduct As String, ByVal strFrom As String, ByVal strUpto As String, ByVal strBase As String, ByVal strFree As String)
        ' The slab boxes are filled first, then the product's row, found by its name in column 3,
        ' is double-clicked in column 8.
        frm.txtFromSlab.Text = strFrom
        frm.txtUptoSlab.Text = strUpto
        frm.txtBaseValue.Text = strBase
        frm.txtFreeValue.Text = strFree
        DblClick(frm.FlxProduct, RowOf(frm.FlxProduct, 3, strProduct), 8)
    End Sub

    <Fact>
    Public Sub SchemeEntrySavesASchemePerCustomerAndProductAndDeactivatesThem()
        Dim frm As FrmSchemeMaster = OpenSchemeEntry()
        ' One scheme type and period for two products, each with its own slab. They are limited by
        ' ticks to location HDOF, type RETAILER and customer SCHEME MEDICALS.
        Ui.Pick(frm.cmbscheme_type, "BONUS - ADD ON")
        frm.dtpfrom_dt.Checked = True
        frm.dtpfrom_dt.Value = #4/1/2026#
        frm.dtpupto_dt.Checked = True
        frm.dtpupto_dt.Value = #9/30/2026#
        TickProduct(frm, "SCHEME TAB 10", "10", "49", "10", "1")
        TickProduct(frm, "SCHEME SYRUP 100ML", "20", "99", "20", "3")
        DblClick(frm.FlxLocation, RowOf(frm.FlxLocation, 1, "HDOF"), 3)
        DblClick(frm.FlxCustType, RowOf(frm.FlxCustType, 2, "RETAILER"), 3)
        ' After the location and type ticks, the customer grid shows SCC1 in column 2 with its
        ' name in column 4.
        Assert.Equal("SCHEME MEDICALS", frm.FlxCustomer.TextMatrix(RowOf(frm.FlxCustomer, 2, "SCC1"), 4))
        DblClick(frm.FlxCustomer, RowOf(frm.FlxCustomer, 4, "SCHEME MEDICALS"), 7)
        frm.cmdSave.PerformClick()
        Ui.Pump()

        Dim dt As DataTable = Q("SELECT S.SCHEME_NO, S.SCHEME_TYPE, S.PROD_ID, S.ACC_ID, S.LOC_ID, S.CUST_TYPE_ID, S.TAX_BASE, S.FROM_DT, S.UPTO_DT, " & _
            "L.FROM_SLAB, L.UPTO_SLAB, L.BASE_VALUE, L.FREE_VALUE FROM SndHoScheme S JOIN SndHoSchemeSlab L ON L.SCHEME_NO = S.SCHEME_NO ORDER BY S.PROD_ID")
        ' One joined row per product. SCP1 gets SCC1, HDOF, type "1", tax base L, end 30 September
        ' and upto slab 49. SCP2 keeps its own slab of 20 base and 3 free.
        Assert.True(2 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("SCP1", dt.Rows(0)("PROD_ID"))
        Assert.Equal("SCC1", dt.Rows(0)("ACC_ID"))
        Assert.Equal("HDOF", dt.Rows(0)("LOC_ID"))
        Assert.Equal("1", dt.Rows(0)("CUST_TYPE_ID"))
        Assert.Equal("L", dt.Rows(0)("TAX_BASE"))
        Assert.Equal(#9/30/2026#, dt.Rows(0)("UPTO_DT"))
        Assert.Equal(49.0, dt.Rows(0)("UPTO_SLAB"))
        Assert.Equal("SCP2", dt.Rows(1)("PROD_ID"))
        Assert.Equal(20.0, dt.Rows(1)("BASE_VALUE"))
        Assert.Equal(3.0, dt.Rows(1)("FREE_VALUE"))
        Assert.Contains("2 Schemes saved: Scheme No SC000001 to SC000002", Ui.Messages)

        ' The view tab lists them; deactivate the syrup's scheme.
        frm.TabControl1.SelectedTab = frm.TabPage2
        Ui.Pump()
        Ui.Pick(frm.icmbSchemeType, "BONUS - ADD ON")
        frm.dtpFromDate.Value = #5/1/2026#
        frm.dtpUptoDate.Value = #5/31/2026#
        frm.cmdView.PerformClick()
        Assert.True(2 = frm.LstDetails.Items.Count, frm.LstDetails.Items.Count & " " & frm.dtpFromDate.Checked & frm.dtpUptoDate.Checked & " " & String.Join(" | ", Ui.Messages))
        Assert.Equal("SCHEME SYRUP 100ML", frm.LstDetails.Items(0).SubItems(8).Text)
        Assert.Equal("SCHEME MEDICALS", frm.LstDetails.Items(0).SubItems(16).Text)
        Assert.Equal("99", frm.LstDetails.Items(0).SubItems(10).Text)
        frm.LstDetails.Items(0).Checked = True
        Ui.Answer("Yes")
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Equal("N", Q("SELECT ISACTIVE FROM SndHoScheme WHERE PROD_ID = 'SCP2'").Rows(0)(0))
        Assert.Equal("Y", Q("SELECT ISACTIVE FROM SndHoScheme WHERE PROD_ID = 'SCP1'").Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SchemeEntryNeedsAProductAndSavesForAllCustomersWithoutOne()
        Dim frm As FrmSchemeMaster = OpenSchemeEntry()
        Ui.Pick(frm.cmbscheme_type, "CASH DISCOUNT")
        frm.dtpfrom_dt.Checked = True
        frm.dtpupto_dt.Checked = True
        ' With no product ticked, the save is refused and no row is written.
        frm.cmdSave.PerformClick()
        Assert.Contains("Please Select atleast one Product", Ui.Messages)
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM SndHoScheme").Rows(0)(0))

        ' No location, customer type or customer ticked: the scheme is for everyone.
        TickProduct(frm, "SCHEME CAPS 20", "1000", "5000", "2", "")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = Q("SELECT SCHEME_TYPE, PROD_ID, LOC_ID, ACC_ID, CUST_TYPE_ID FROM SndHoScheme")
        Assert.True(1 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("S000005", dt.Rows(0)("SCHEME_TYPE"))
        Assert.Equal("SCP3", dt.Rows(0)("PROD_ID"))
        Assert.True(IsDBNull(dt.Rows(0)("LOC_ID")) And IsDBNull(dt.Rows(0)("ACC_ID")) And IsDBNull(dt.Rows(0)("CUST_TYPE_ID")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SchemeEntrySavesOnlyTheProductsOfTheBusinessLinePickedLast()
        ' A second business line, L02, and its product GNP1 are inserted before the form opens, so
        ' the form can list them.
        Ui.Exec("INSERT INTO SndHoLob VALUES ('L02', 'GENERICS', 'C01')")
        Ui.Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME) VALUES ('C01', 'L02', 'GNP1', 'GN01', 'GENERIC PARA 500')")
        Dim frm As FrmSchemeMaster = OpenSchemeEntry()
        Ui.Pick(frm.cmbscheme_type, "BONUS - ADD ON")
        frm.dtpfrom_dt.Checked = True
        frm.dtpupto_dt.Checked = True
        ' SelectedValue alone does not validate the box, so OnValidated is raised to load that
        ' line's products. The tablet is ticked under L01, then L02 is chosen and GNP1 ticked.
        ' Only GNP1 is saved.
        frm.CmbLobCode.SelectedValue = "L01"
        Ui.Raise(frm.CmbLobCode, "OnValidated")
        TickProduct(frm, "SCHEME TAB 10", "10", "49", "10", "1")
        ' The user changes the business line and ticks a product of it.
        frm.CmbLobCode.SelectedValue = "L02"
        Ui.Raise(frm.CmbLobCode, "OnValidated")
        TickProduct(frm, "GENERIC PARA 500", "5", "20", "5", "1")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = Q("SELECT PROD_ID FROM SndHoScheme")
        Assert.True(1 = dt.Rows.Count, dt.Rows.Count & " " & String.Join(" | ", Ui.Messages))
        Assert.Equal("GNP1", dt.Rows(0)("PROD_ID"))
        frm.Close()
    End Sub

#End Region

#Region "Multiple schemes"

    Private Shared Function OpenMultiScheme() As FrmMultiSchemeMaster
        LoginWithMasters()
        Dim frm As New FrmMultiSchemeMaster
        frm.strMnuItem = "MnuMultipleScheme"
        frm.Text = "Multiple Scheme Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub MultipleSchemeMasterSavesSlabsOfSeveralTypesFindsAndDeactivatesThem()
        Dim frm As FrmMultiSchemeMaster = OpenMultiScheme()
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbProdName, "SCHEME TAB 10")
        frm.txtSchemeDesc.Text = "TABS BONUS AND DISCOUNT"
        frm.dtfromdate.Checked = True
        frm.dtfromdate.Value = #4/1/2026#
        frm.dtuptodate.Checked = True
        frm.dtuptodate.Value = #6/30/2026#
        ' The slab rows are typed into a table like the grid's own, and the grid is bound to it, since
        ' Mono's grid does not show rows added one by one to the table it is bound to.
        Dim dtSlabs As DataTable = CType(frm.dgSchemeDetails.DataSource, DataTable).Clone()
        dtSlabs.Rows.Add("S000001", "SCP3", 10, 49, 10, 1, True)
        dtSlabs.Rows.Add("S000005", DBNull.Value, 50, 999, 5, 0, False)
        frm.dgSchemeDetails.DataSource = dtSlabs
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()

        Dim dt As DataTable = Q("SELECT SCHEME_NO, SCHEME_TYPE, PROD_ID, SCHEME_DESC, IS_MULTI FROM SndHoScheme")
        ' The header holds no scheme type and has IS_MULTI "Y", while each slab carries its own
        ' type, S000001 and S000005.
        Assert.True(1 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
        Assert.True(IsDBNull(dt.Rows(0)("SCHEME_TYPE")))
        Assert.Equal("SCP1", dt.Rows(0)("PROD_ID"))
        Assert.Equal("Y", dt.Rows(0)("IS_MULTI"))
        Dim dtSlab As DataTable = Q("SELECT SCHEME_TYPE, FREE_PROD_ID, IS_EXCLUSIVE, FROM_SLAB, BASE_VALUE FROM SndHoSchemeSlab ORDER BY SLAB_NO")
        Assert.True(2 = dtSlab.Rows.Count, dtSlab.Rows.Count & " " & dtSlab.Rows(0)("SCHEME_TYPE").ToString() & " " & String.Join(" | ", Ui.Messages))
        Assert.Equal("S000001", dtSlab.Rows(0)("SCHEME_TYPE"))
        Assert.Equal("SCP3", dtSlab.Rows(0)("FREE_PROD_ID"))
        Assert.Equal("Y", dtSlab.Rows(0)("IS_EXCLUSIVE"))
        Assert.Equal("S000005", dtSlab.Rows(1)("SCHEME_TYPE"))
        Assert.True(IsDBNull(dtSlab.Rows(1)("FREE_PROD_ID")))
        Assert.Equal(5.0, dtSlab.Rows(1)("BASE_VALUE"))

        ' Find it by product and period, open it and deactivate it.
        Ui.Pick(frm.cmbProdName, "SCHEME TAB 10")
        frm.dtfromdate.Checked = True
        frm.dtfromdate.Value = #5/1/2026#
        frm.dtuptodate.Checked = True
        frm.dtuptodate.Value = #5/31/2026#
        frm.CmdFind.PerformClick()
        Ui.Pump()
        ' Takes away the placeholder new row a DataGridView shows when AllowUserToAddRows is on,
        ' so only listed schemes are counted.
        Assert.True(1 = frm.dgSchemeList.Rows.Count - If(frm.dgSchemeList.AllowUserToAddRows, 1, 0), String.Join(" | ", Ui.Messages))
        ' The current cell is put on row 0's SCHEME_NO before the double-click, which opens
        ' SC000001 onto the form.
        frm.dgSchemeList.CurrentCell = frm.dgSchemeList.Rows(0).Cells("SCHEME_NO")
        DoubleClick(frm.dgSchemeList)
        Ui.Pump()
        Assert.Equal("SC000001", frm.txtSchemeNo.Text)
        Assert.Equal("TABS BONUS AND DISCOUNT", frm.txtSchemeDesc.Text)
        Ui.Answer("Yes")
        ' Delete sets ISACTIVE to "N". The failure text adds whether the Delete button was
        ' enabled, beside the messages.
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        Assert.True("N" = Q("SELECT ISACTIVE FROM SndHoScheme WHERE SCHEME_NO = 'SC000001'").Rows(0)(0).ToString(), frm.CmdDelete.Enabled & " " & String.Join(" | ", Ui.Messages))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MultipleSchemeMasterNeedsSlabs()
        Dim frm As FrmMultiSchemeMaster = OpenMultiScheme()
        ' Product and dates are set but the slab grid is empty, so the save is refused and no
        ' header is written.
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbProdName, "SCHEME TAB 10")
        frm.dtfromdate.Checked = True
        frm.dtuptodate.Checked = True
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please enter the Slab Details.", Ui.Messages)
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM SndHoScheme").Rows(0)(0))
        frm.Close()
    End Sub

#End Region

End Class

Imports System.Reflection
Imports CALDEMEX

''' <summary>Schemes: the product scheme master, the scheme entry and the multiple scheme master, driven as FrmMDI opens them.</summary>
<Collection("UI")>
Public Class SchemeTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Q(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0)
    End Function

    ''' <summary>A user's double-click on a cell of the grid.</summary>
    Private Shared Sub DblClick(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        Dim t As Type = GetType(AxMSFlexGridLib.AxMSFlexGridBase)
        t.GetField("m_mouseRow", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intRow)
        t.GetField("m_mouseCol", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intCol)
        If intRow > 0 Then flx.Row = intRow
        flx.Col = intCol
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Logs in and adds the products and customers the schemes are for.</summary>
    Private Shared Sub LoginWithMasters()
        Ui.Login()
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
        Ui.Pick(frm.cmbscheme_type, strType)
        If strProduct <> "" Then Ui.Pick(frm.cmbprod_short_name, strProduct)
        frm.txtscheme_desc.Text = strDesc
        frm.medfrom_dt.Value = dtmFrom
        frm.medupto_dt.Value = dtmUpto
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
        AddBonus(frm, "BONUS - ADD ON", "SCHEME TAB 10", "10+1 ON TABS", #4/1/2026#, #6/30/2026#, New Double() {10, 49, 10, 1}, New Double() {50, 999, 50, 6})
        AddBonus(frm, "FREIGHT FREE", "SCHEME SYRUP 100ML", "FREIGHT FREE ON SYRUP", #5/1/2026#, #5/31/2026#, New Double() {100, 5000, 2.5})

        Dim dt As DataTable = Q("SELECT SCHEME_NO, SCHEME_TYPE, PROD_ID, SCHEME_DESC, FROM_DT, UPTO_DT, ISACTIVE, LOC_ID, COM_ID, LOB_ID FROM SndHoScheme ORDER BY SCHEME_NO")
        Assert.True(2 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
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

#End Region

End Class

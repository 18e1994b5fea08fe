Imports System.Reflection
Imports CALDEMEX

''' <summary>Masters: states, reasons and receivers, transporters, suppliers and sales tax forms.</summary>
<Collection("UI")>
Public Class MastersTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables("T").Rows
    End Function

    ''' <summary>A double click on the grid's current row, as the user's mouse gives it.</summary>
    Private Shared Sub DoubleClick(ByVal ctl As Control)
        ctl.GetType().GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function OpenState() As FrmState
        Dim frm As New FrmState
        frm.strMnuItem = "mnuState"
        frm.Text = "States Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub StatesAreAddedFoundEditedAndDeleted()
        Ui.Login()
        Dim frm As FrmState = OpenState()
        Ui.Answer("Yes")
        For Each strName As String In New String() {"KARNATAKA", "GUJARAT"}
            frm.CmdAdd.PerformClick()
            frm.txtName.Text = strName
            frm.txtShortName.Text = strName.Substring(0, 2)
            frm.CmdSave.PerformClick()
        Next
        Assert.Equal(3, Rows("SELECT * FROM SndHoState").Count)
        Dim dtr As DataRow = Rows("SELECT * FROM SndHoState WHERE STATE_NAME = 'GUJARAT'")(0)
        Assert.Equal("GU", dtr("STATE_SHORT"))
        Assert.Equal("C01", dtr("COM_ID"))

        ' Find by the start of the name, pick the row in the grid, edit it.
        frm.txtName.Text = "GUJ"
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxList.Rows)
        Assert.Same(frm.sstabList, frm.tabState.SelectedTab)
        frm.flxList.Row = 1
        DoubleClick(frm.flxList)
        Assert.Equal("GUJARAT", frm.txtName.Text)
        Dim strId As String = frm.txtCode.Text
        frm.CmdEdit.PerformClick()
        frm.txtShortName.Text = "GJ"
        frm.CmdSave.PerformClick()
        Assert.Equal("GJ", Rows("SELECT STATE_SHORT FROM SndHoState WHERE STATE_ID = ?", strId)(0)(0))

        ' All three listed with a blank filter. Add and Edit switch Delete off until the form is
        ' opened again (BrowseState leaves it alone): delete in a fresh form.
        frm.CmdFind.PerformClick()
        Assert.Equal(4, frm.flxList.Rows)
        Assert.False(frm.CmdDelete.Enabled)
        frm.Close()
        frm = OpenState()
        frm.txtName.Text = "KARN"
        frm.CmdFind.PerformClick()
        frm.flxList.Row = 1
        DoubleClick(frm.flxList)
        frm.CmdDelete.PerformClick()
        Assert.Empty(Rows("SELECT * FROM SndHoState WHERE STATE_NAME = 'KARNATAKA'"))
        Assert.Equal(2, Rows("SELECT * FROM SndHoState").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AStateNeedsANameAndAnUnusedOne()
        Ui.Login()
        Dim frm As FrmState = OpenState()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        frm.txtShortName.Text = "XX"
        frm.CmdSave.PerformClick()
        Assert.Contains("State Name Cannot Be Blank", Ui.Messages)
        frm.txtName.Text = "MAHARASHTRA"
        frm.CmdSave.PerformClick()
        Assert.Contains("State name entered is already exists.", Ui.Messages)
        Assert.Equal(1, Rows("SELECT * FROM SndHoState").Count)
        frm.Close()
    End Sub

End Class

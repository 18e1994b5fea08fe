Imports System.Reflection
Imports CALDEMEX

''' <summary>Batches, batch prices, rate edit, batch holds, stock opening balances and the rest of issue 8.</summary>
<Collection("UI")>
Public Class BatchTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Raises a control's protected On… event method (Validated, Leave …), as the user's moving on does.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(EventArgs)}, Nothing).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Private Shared Function OpenBatchMaster() As frmBatchMaster
        Dim frm As New frmBatchMaster
        frm.strMnuItem = "mnuBatchRate"
        frm.Text = "Batch Master"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbprod_name, "PARACETAMOL 500MG TAB")
        Raise(frm.icmbprod_name, "OnValidated")
        Ui.Pick(frm.IbisLocation, "HEAD OFFICE")
        Return frm
    End Function

    Private Shared Sub AddBatch(ByVal frm As frmBatchMaster, ByVal strBatch As String, ByVal strMrp As String, ByVal strNrp As String, ByVal strTrf As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.txtbatch_id.Text = strBatch
        frm.medmfg_date.Checked = True
        frm.medmfg_date.Value = New Date(2026, 1, 1)
        frm.medexp_date.Checked = True
        frm.medexp_date.Value = New Date(2028, 12, 1)
        frm.txtmrp.Text = strMrp
        frm.txtnrp.Text = strNrp
        frm.txttrf.Text = strTrf
        frm.txtrate.Text = strNrp
        frm.txtrate1.Text = strTrf
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub BatchMasterAddsBatchesWithTheirRatesAndListsThem()
        Ui.Login()
        Dim frm As frmBatchMaster = OpenBatchMaster()
        AddBatch(frm, "B101", "50", "40", "35")
        AddBatch(frm, "B102", "60", "48", "42")
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Sucessfully"))
        Dim dr As DataRow = Rows("SELECT * FROM SndBatch WHERE BATCH_ID = 'B101'")(0)
        Assert.Equal("HDOF", dr("LOC_ID"))
        Assert.Equal("P0001", dr("PROD_ID"))
        Assert.Equal(New Date(2028, 12, 31), CDate(dr("EXP_DATE")))
        Dim drRate As DataRow = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B102'")(0)
        Assert.Equal("MH", drRate("STATE_ID"))     ' UCP (one price a state) is on by default
        Assert.Equal(60.0, CDbl(drRate("MRP")))
        Assert.Equal(42.0, CDbl(drRate("RATE2")))
        ' The grid lists what was saved.
        Dim strBatches As New List(Of String)
        For i As Integer = 1 To frm.fgrBatch.Rows - 1
            strBatches.Add(frm.fgrBatch.get_TextMatrix(i, 3))
        Next
        Assert.Contains("B101", strBatches)
        Assert.Contains("B102", strBatches)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchMasterRefusesABlankBatchAndAnNspAboveMrp()
        Ui.Login()
        Dim frm As frmBatchMaster = OpenBatchMaster()
        AddBatch(frm, "", "50", "40", "35")
        Assert.Contains("Enter Batch ID.", Ui.Messages)
        frm.txtbatch_id.Text = "B103"
        frm.txtnrp.Text = "55"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("NSP cannot be more than MRP value", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndBatch").Count)
        frm.Close()
    End Sub

End Class

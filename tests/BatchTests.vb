' Drives the batch master, batch price and rate edit forms through their controls, as a user
' would, and then reads back the rows their saves wrote to SndBatch and SndBatchRate. Every test
' starts on a new database and logs in before it opens a form. The two helpers open the batch
' master on one product and location and add priced batches. Later tests use those batches as the
' source rows that the batch price form copies and the rate edit form changes. The assertions
' check message text, grid cells and row counts.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Batches, batch prices and rate edit; batch holds and stock opening balances are in BatchHoldOpeningAndDateTests.</summary>
<Collection("UI")>
Public Class BatchTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each fact, so each test gets its own database
    ''' and never sees batches saved by another test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' The menu item and caption are set before Show, so the form already has them when it loads.
    ''' The product has to be chosen before the location can be picked.
    ''' </summary>
    Private Shared Function OpenBatchMaster() As frmBatchMaster
        Dim frm As New frmBatchMaster
        frm.strMnuItem = "mnuBatchRate"
        frm.Text = "Batch Master"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbprod_name, "PARACETAMOL 500MG TAB")
        frm.ActiveControl = frm.IbisLocation     ' leaving the product validates it: the locations are listed
        Ui.Pick(frm.IbisLocation, "HEAD OFFICE")
        Return frm
    End Function

    ''' <summary>
    ''' Each call presses Add first, so every batch starts from a new add on the same open form. The
    ''' two dates are ticked before their values are set.
    ''' </summary>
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
        ' The two rate boxes repeat the NSP and TRF values. For B102, the TRF of 42 is what the
        ' first test later finds in RATE2.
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
        ' B101 has MRP 50, NSP 40 and TRF 35. B102 is 60, 48 and 42, so both keep NSP at or below
        ' MRP.
        AddBatch(frm, "B101", "50", "40", "35")
        AddBatch(frm, "B102", "60", "48", "42")
        ' The predicate form of Contains passes if any message holds the text, so a longer save
        ' message still matches.
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Sucessfully"))
        Dim dr As DataRow = Rows("SELECT * FROM SndBatch WHERE BATCH_ID = 'B101'")(0)
        ' The location and product chosen by name in the helper are stored as their ids.
        Assert.Equal("HDOF", dr("LOC_ID"))
        Assert.Equal("P00001", dr("PROD_ID"))
        ' The expiry was entered as the first day of its month and is stored as the last day of
        ' that month.
        Assert.Equal(New Date(2028, 12, 31), CDate(dr("EXP_DATE")))
        ' UCP (one price a state) is on by default and every state starts ticked: a rate row a state at
        ' head office (every location is ticked too, so other locations get theirs), none for ALL.
        Assert.Equal(Rows("SELECT * FROM SndHoState").Count, Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B102' AND LOC_ID = 'HDOF'").Count)
        Assert.Empty(Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B102' AND STATE_ID = 'ALL'"))
        ' B102's MH row keeps the MRP of 60 and takes RATE2 from the TRF of 42.
        Dim drRate As DataRow = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B102' AND STATE_ID = 'MH'")(0)
        Assert.Equal(60.0, CDbl(drRate("MRP")))
        Assert.Equal(42.0, CDbl(drRate("RATE2")))
        ' The grid lists what was saved.
        Dim strBatches As New List(Of String)
        ' Row 0 of the flex grid is its header, so the loop starts at 1. Column 3 holds the batch
        ' id.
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
        Dim intBefore As Integer = Rows("SELECT * FROM SndBatch").Count
        Dim frm As frmBatchMaster = OpenBatchMaster()
        ' With a blank batch id, the save stops at the batch check before any price is looked at.
        AddBatch(frm, "", "50", "40", "35")
        Assert.Contains("Enter Batch ID.", Ui.Messages)
        ' The form is still in add mode. A batch id is now given, but the NSP of 55 is above the
        ' MRP of 50, so the save is refused on price.
        frm.txtbatch_id.Text = "B103"
        frm.txtnrp.Text = "55"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("NSP cannot be more than MRP value", Ui.Messages)
        ' An unchanged count shows that neither refused save wrote a batch. The next line checks
        ' both ids by name.
        Assert.Equal(intBefore, Rows("SELECT * FROM SndBatch").Count)
        Assert.Empty(Rows("SELECT * FROM SndBatch WHERE BATCH_ID IN ('', 'B103')"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchPriceMakesANewBatchFromAnOldBatchsRates()
        Ui.Login()
        Dim frmMaster As frmBatchMaster = OpenBatchMaster()
        AddBatch(frmMaster, "B101", "50", "40", "35")
        frmMaster.Close()
        Dim frm As New FrmBatchPrice
        frm.strMnuItem = "mnuBatchPrice"
        frm.Text = "Batch Price"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbprod_name, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.txtOldBatchNo.Text = "B101"
        ' View fills dgRate from B101's rows at the chosen location, and the next assertion counts
        ' those rows.
        frm.cmdView.PerformClick()
        ' One row a state that B101 has a rate for at the location picked; MAHARASHTRA's is edited.
        Assert.Equal(Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B101' AND LOC_ID = 'HDOF'").Count, frm.dgRate.Rows.Count)
        ' The -1 stays until the loop sees the state, so the assertion below fails if the state is
        ' not listed.
        Dim intMh As Integer = -1
        For i As Integer = 0 To frm.dgRate.Rows.Count - 1
            If CStr(frm.dgRate.Rows(i).Cells("STATE_NAME").Value) = "MAHARASHTRA" Then intMh = i
        Next
        Assert.True(intMh >= 0)
        ' Edit is pressed before the cell is changed. The other cells of the row keep B101's
        ' values, which is why NRP is still 40 below.
        frm.CmdEdit.PerformClick()
        frm.dgRate.Rows(intMh).Cells("MRP").Value = "55"
        frm.txtBatchNo.Text = "B201"
        frm.dtpMfgDate.Value = New Date(2026, 2, 1)
        frm.dtpExpDate.Value = New Date(2028, 1, 1)
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim intSaved As Integer = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201'").Count
        Dim dr As DataRow = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201' AND STATE_ID = 'MH'")(0)
        Assert.Equal(55.0, CDbl(dr("MRP")))
        Assert.Equal(40.0, CDbl(dr("NRP")))
        ' The new expiry is also moved to its month's end.
        Assert.Equal(New Date(2028, 1, 31), CDate(Rows("SELECT EXP_DATE FROM SndBatch WHERE BATCH_ID = 'B201'")(0)(0)))
        ' A second save of the same batch is refused and a blank batch asks for one.
        frm.txtBatchNo.Text = "B201"
        frm.CmdSave.PerformClick()
        frm.txtBatchNo.Text = ""
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("already exists"))
        Assert.Contains("Please Enter Batch", Ui.Messages)
        ' The row count taken after the first save must not change, and MH must still have one
        ' row, not a duplicate.
        Assert.Equal(intSaved, Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201'").Count)
        Assert.Equal(1, Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201' AND STATE_ID = 'MH'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchPriceCtrlSSavesNothingForAUserWithoutSaveRights()
        Ui.Login()
        Dim frmMaster As frmBatchMaster = OpenBatchMaster()
        AddBatch(frmMaster, "B101", "50", "40", "35")
        frmMaster.Close()
        ' Neither add nor edit: no save rights, so Save stays disabled.
        Ui.Exec("UPDATE SndHoUserRights SET CANADD = 'N', CANEDIT = 'N' WHERE MENU_ITEM = 'mnuBatchPrice'")
        Dim frm As New FrmBatchPrice
        frm.strMnuItem = "mnuBatchPrice"
        frm.Text = "Batch Price"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbprod_name, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.txtOldBatchNo.Text = "B101"
        frm.cmdView.PerformClick()
        Assert.True(frm.dgRate.Rows.Count > 0)
        frm.txtBatchNo.Text = "B201"
        Assert.False(frm.CmdSave.Enabled)
        ' Character 19 is the one Ctrl+S gives in a key press, so this goes through the keyboard
        ' save path rather than the disabled button.
        Ui.Raise(frm, "OnKeyPress", New KeyPressEventArgs(ChrW(19)))
        Ui.Pump()
        ' Neither table may hold B201, so the shortcut saved no batch and no rates.
        Assert.Empty(Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201'"))
        Assert.Empty(Rows("SELECT * FROM SndBatch WHERE BATCH_ID = 'B201'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchPriceViewsAndCopiesABatchWithBlankRates()
        Ui.Login()
        Dim frmMaster As frmBatchMaster = OpenBatchMaster()
        AddBatch(frmMaster, "B101", "50", "40", "35")
        frmMaster.Close()
        ' The batch import leaves TRF, and a rate whose sheet cell is blank, empty (NULL).
        Ui.Exec("UPDATE SndBatchRate SET RATE2 = NULL, TRF = NULL WHERE BATCH_ID = 'B101'")
        Dim frm As New FrmBatchPrice With {.strMnuItem = "mnuBatchPrice", .Text = "Batch Price"}
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbprod_name, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.txtOldBatchNo.Text = "B101"
        frm.cmdView.PerformClick()
        ' Rows with NULL rates are still listed, one for each rate row at the location.
        Assert.Equal(Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B101' AND LOC_ID = 'HDOF'").Count, frm.dgRate.Rows.Count)
        frm.CmdEdit.PerformClick()
        frm.txtBatchNo.Text = "B201"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRow = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B201' AND STATE_ID = 'MH'")(0)
        ' The copy carries the MRP of 50 over, and the NULL RATE2 arrives as 0.
        Assert.Equal(50.0, CDbl(dr("MRP")))
        Assert.Equal(0.0, CDbl(dr("RATE2")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RateEditChangesTheRatesOfATickedBatch()
        Ui.Login()
        Dim frmMaster As frmBatchMaster = OpenBatchMaster()
        AddBatch(frmMaster, "B101", "50", "40", "35")
        AddBatch(frmMaster, "B102", "60", "48", "42")
        frmMaster.Close()
        Dim frm As New FrmRateEdit
        frm.strMnuItem = "mnuBatchPriceEdit"
        frm.Text = "Edit Batch Price Master"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbprod_name, "PARACETAMOL 500MG TAB")
        frm.ActiveControl = frm.IbisLocation     ' leaving the product validates it: the locations are listed
        Ui.Pick(frm.IbisLocation, "HEAD OFFICE")
        ' View lists the batches of the product at the location. B101, saved first, is expected at
        ' row 1, with its id in column 4.
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal("B101", frm.fgrBatch.get_TextMatrix(1, 4))
        frm.CmdEdit.PerformClick()
        ' After Edit the information box reads Editing, which shows the form is in edit mode
        ' before a batch is chosen.
        Assert.Equal("Editing", frm.txtInformation.Text)
        ClickCell(frm.fgrBatch, 1, 1)
        ' (The values are typed as a user would; StockTests loads them by a double-click.)
        frm.txtmrp.Text = "70"
        frm.txtnrp.Text = "45"
        frm.txttrf.Text = "35"
        frm.txtrate.Text = "45"
        frm.txtrate1.Text = "35"
        ' Only the MH state is ticked, so the MH rate row of B101 is the one the checks below
        ' read.
        For Each itm As ListViewItem In frm.lstState.Items
            If itm.Text = "MAHARASHTRA" Then itm.Checked = True
        Next
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Updated Sucessfully"))
        Dim dr As DataRow = Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'B101' AND STATE_ID = 'MH'")(0)
        Assert.Equal(70.0, CDbl(dr("MRP")))
        Assert.Equal(45.0, CDbl(dr("NRP")))
        ' B102's MH MRP is still 60, so the update changed only the batch that was clicked.
        Assert.Equal(60.0, CDbl(Rows("SELECT MRP FROM SndBatchRate WHERE BATCH_ID = 'B102' AND STATE_ID = 'MH'")(0)(0)))
        frm.Close()
    End Sub

End Class

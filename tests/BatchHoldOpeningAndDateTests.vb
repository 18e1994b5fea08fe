' Exercises the batch hold, stock opening balance, batch date and invoice due date screens against
' rows seeded for one product, PB2, and a branch, BR02. Each test opens a form through a helper
' that sets its menu item and picks a location or product. It then fills grid cells as a user
' would, clicks OK, Save or Update, and checks both the messages and the stored rows. Batch holds
' run in three modes chosen by a type string set before Show: Q for quantities, G for a batch
' everywhere, L for one chosen location. The opening balance tests seed batches without stock,
' because the form refuses a batch that already has ledger stock.
Imports CALDEMEX

''' <summary>Batch holds, stock opening balances, mfg/expiry dates and due dates.</summary>
<Collection("UI")>
Public Class BatchHoldOpeningAndDateTests

    ''' <summary>
    ''' Runs once before each test, because xUnit creates a new instance for every Fact.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A product of its own (ZB2 TEST TAB, PB2) and a branch BR02; batches X1 and X2 at HDOF and X1 at BR02, with stock.</summary>
    Private Shared Sub SeedBatches(Optional ByVal blnStock As Boolean = True)
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, BATCH_ITEM, UCP) VALUES ('C01', 'L01', 'PB2', 'ZB2', 'ZB2 TEST TAB', 'Y', 'N')")
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('BR02', 'ZB2 BRANCH', 'C01', 'MH')")
        ' Each triple is location, batch and stock: X1 100 and X2 50 at HDOF, and X1 40 at BR02.
        ' All three start unheld with HOLD_QTY 0, made 2026-01-01 and expiring 2028-12-31, the
        ' dates later tests read back.
        For Each strRow As String() In New String()() {New String() {"HDOF", "X1", "100"}, New String() {"HDOF", "X2", "50"}, New String() {"BR02", "X1", "40"}}
            Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, BATCH_HOLD, MFG_DATE, EXP_DATE, ISUCP, HOLD_QTY) VALUES ('C01', 'L01', ?, 'PB2', ?, 'N', '2026-01-01 00:00:00', '2028-12-31 00:00:00', 'N', 0)", strRow(0), strRow(1))
            Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF) VALUES ('C01', 'L01', ?, 'PB2', ?, 'ALL', 50, 40, 35)", strRow(0), strRow(1))
            ' With blnStock False no ledger row is written. The opening balance tests need this
            ' because the form refuses a batch already in the stock ledger.
            If blnStock Then Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', ?, 'GRN1', '2026-04-01 00:00:00', 'PB2', ?, ?)", strRow(0), strRow(1), CDbl(strRow(2)))
        Next
    End Sub

    ''' <summary>
    ''' The type string Q, G or L sets the hold mode and, like the menu item, is assigned before
    ''' Show.
    ''' </summary>
    Private Shared Function OpenBatchHold(ByVal strType As String) As FrmBatchHold
        Dim frm As New FrmBatchHold
        frm.strMnuItem = "mnuBatchHold"
        frm.batchhold_type = strType
        frm.Text = "Batch Hold"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbprod_code, "ZB2 TEST TAB")
        Return frm
    End Function

    ''' <summary>
    ''' Column 1 holds the batch id. This lookup returns -1 for a missing batch instead of throwing,
    ''' so a test can assert a batch's position directly.
    ''' </summary>
    Private Shared Function GridRow(ByVal grd As AxMSFlexGridLib.AxMSFlexGrid, ByVal strBatch As String) As Integer
        For i As Integer = 1 To grd.Rows - 1
            If grd.get_TextMatrix(i, 1) = strBatch Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub BatchHoldQtyWiseHoldsAndReleasesQuantities()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchHold = OpenBatchHold("Q")
        frm.CmdView.PerformClick()
        ' Column 2 shows the free quantity, and column 3 takes the quantity to hold or release.
        Assert.Equal("100", frm.flxHold.get_TextMatrix(GridRow(frm.flxHold, "X1"), 2))
        frm.flxHold.set_TextMatrix(GridRow(frm.flxHold, "X1"), 3, "30")
        frm.TxtRemarks.Text = "QC SAMPLE"
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Sucessfully"))
        ' Holding 30 of X1's 100 sets HOLD_QTY to 30.
        Assert.Equal(30.0, CDbl(Rows("SELECT HOLD_QTY FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        ' The reload shows 70 free, 30 held and the remark.
        Assert.Equal("70", frm.flxHold.get_TextMatrix(GridRow(frm.flxHold, "X1"), 2))
        Assert.Equal("30", frm.flxRelease.get_TextMatrix(GridRow(frm.flxRelease, "X1"), 2))
        Assert.Equal("QC SAMPLE", frm.TxtRemarks.Text)
        ' Releasing 10 of the 30 held leaves HOLD_QTY at 30 - 10 = 20. Each OK writes one
        ' SndBatchHold row, so there are two after the hold and the release.
        frm.flxRelease.set_TextMatrix(GridRow(frm.flxRelease, "X1"), 3, "10")
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Equal(20.0, CDbl(Rows("SELECT HOLD_QTY FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        Assert.Equal(2, Rows("SELECT * FROM SndBatchHold WHERE PROD_ID = 'PB2' AND HOLD_TYPE = 'Q'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchHoldQtyWiseRefusesMoreThanTheAvailableQty()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchHold = OpenBatchHold("Q")
        frm.CmdView.PerformClick()
        ' 60 exceeds X2's free 50, so nothing is written: no hold row, and HOLD_QTY stays 0.
        frm.flxHold.set_TextMatrix(GridRow(frm.flxHold, "X2"), 3, "60")
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("Hold Qty cannot be greater than Available Qty", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndBatchHold WHERE PROD_ID = 'PB2'").Count)
        Assert.Equal(0.0, CDbl(Rows("SELECT HOLD_QTY FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X2'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchHoldQtyWiseRefusesAQuantityTypedAboveTheAvailableQty()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchHold = OpenBatchHold("Q")
        frm.CmdView.PerformClick()
        frm.flxHold.Row = GridRow(frm.flxHold, "X2")
        ' Typing 6 and then 0 on batch X2, which has 50 free: 60 is refused, and 6 is not held.
        frm.TxtHold.Text = "6"
        frm.TxtHold.Text = "60"
        ' OK applies the same limit to a value typed into TxtHold for the current row as to one
        ' set in the grid.
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("Hold Qty cannot be greater than Available Qty", Ui.Messages)
        Assert.Equal(0.0, CDbl(Rows("SELECT HOLD_QTY FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X2'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchHoldGlobalHoldsABatchEverywhereAndReleasesIt()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchHold = OpenBatchHold("G")
        frm.CmdView.PerformClick()
        ' Three rows: the header and two batch rows, although three batch rows exist across the
        ' two locations.
        Assert.Equal(3, frm.flxHold.Rows)
        frm.flxHold.Row = GridRow(frm.flxHold, "X1")
        ' Column 4 takes the Y mark for hold or release.
        frm.flxHold.set_TextMatrix(frm.flxHold.Row, 4, "Y")
        frm.TxtRemarks.Text = "RECALL"
        frm.CmdOk.PerformClick()
        Ui.Pump()
        ' One mark holds both X1 rows, at HDOF and at BR02.
        Assert.Equal(2, Rows("SELECT * FROM SndBatch WHERE PROD_ID = 'PB2' AND BATCH_ID = 'X1' AND BATCH_HOLD = 'Y'").Count)
        ' The held batch moves to the release grid's first row, and its remark is shown again.
        Assert.Equal(1, GridRow(frm.flxRelease, "X1"))
        Assert.Equal("RECALL", frm.TxtRemarks.Text)
        frm.flxRelease.set_TextMatrix(1, 4, "Y")
        frm.CmdOk.PerformClick()
        Ui.Pump()
        ' Releasing clears BATCH_HOLD on every PB2 batch row.
        Assert.Equal(0, Rows("SELECT * FROM SndBatch WHERE PROD_ID = 'PB2' AND BATCH_HOLD = 'Y'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchHoldLocwiseHoldsABatchAtTheChosenLocation()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchHold = OpenBatchHold("L")
        ' The location combo is visible in this mode. BR02 has only X1, giving the header plus one
        ' row.
        Assert.True(frm.cmbLocation.Visible)
        frm.cmbLocation.SelectedValue = "BR02"
        frm.CmdView.PerformClick()
        Assert.Equal(2, frm.flxHold.Rows)
        frm.flxHold.set_TextMatrix(1, 4, "Y")
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Equal("Y", Rows("SELECT BATCH_HOLD FROM SndBatch WHERE LOC_ID = 'BR02' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0))
        ' The same batch at HDOF stays unheld.
        Assert.Equal("N", Rows("SELECT BATCH_HOLD FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0))
        ' Nothing marked: the service says so and saves nothing.
        frm.CmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("Select atleast one batch to Hold or Release.", Ui.Messages)
        ' The single hold row comes from the earlier OK; the empty second OK added none.
        Assert.Equal(1, Rows("SELECT * FROM SndBatchHold WHERE PROD_ID = 'PB2'").Count)
        frm.Close()
    End Sub

    ''' <summary>Types a value into a grid cell and ends the edit, as the user does.</summary>
    Private Shared Sub TypeCell(ByVal grd As DataGridView, ByVal intRow As Integer, ByVal strColumn As String, ByVal objValue As Object)
        grd.CurrentCell = grd.Rows(intRow).Cells(strColumn)
        grd.CurrentCell.Value = objValue
        ' Setting Value in code does not raise CellEndEdit. The event is raised by hand with the
        ' column's index and the row, so the form's end-edit handling runs.
        Raise(grd, "OnCellEndEdit", New DataGridViewCellEventArgs(grd.Columns(strColumn).Index, intRow))
        Ui.Pump(2)
    End Sub

    Private Shared Function OpenStockOpBal() As FrmStockOpBal
        Dim frm As New FrmStockOpBal
        frm.strMnuItem = "mnuStockOpBal"
        frm.Text = "Stock Opening balance"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Return frm
    End Function

    <Fact>
    Public Sub StockOpeningBalanceAddsViewsAndEditsBalances()
        Ui.Login()
        SeedBatches(False)
        Dim frm As FrmStockOpBal = OpenStockOpBal()
        frm.cmdAdd.PerformClick()
        ' Each pair is a batch and its opening quantity, typed after the product in the order a
        ' user fills a row.
        For Each objRow As Object() In New Object()() {New Object() {"X1", "25"}, New Object() {"X2", "12"}}
            Dim i As Integer = frm.dgdetails.Rows.Add()
            TypeCell(frm.dgdetails, i, "PROD_NAME", "PB2")
            TypeCell(frm.dgdetails, i, "Batch_Id", objRow(0))
            TypeCell(frm.dgdetails, i, "Op_Bal", objRow(1))
        Next
        ' The expiry cell is filled from X1's stored EXP_DATE of 2028-12-31, shown day first.
        Assert.Equal("31/12/2028", frm.dgdetails.Rows(0).Cells("EXP_Date").Value)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Transaction saved sucessfully", Ui.Messages)
        ' Saved balances go to SndStockLedger with DOC_TYPE OPBAL.
        Assert.Equal(25.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1' AND DOC_TYPE = 'OPBAL'")(0)(0)))
        ' View lists them; Edit changes X1 to 40.
        frm.cmdView.PerformClick()
        ' View reloads the stored balances, X1 in row 0 and X2 in row 1, with the product shown by
        ' name rather than id.
        Assert.Equal(3, frm.dgdetails.Rows.Count)
        Assert.Equal("ZB2 TEST TAB", frm.dgdetails.Rows(0).Cells("Prod_name").Value)
        Assert.Equal(12.0, CDbl(frm.dgdetails.Rows(1).Cells("Op_Bal").Value))
        frm.CmdEdit.PerformClick()
        frm.dgdetails.Rows(0).Cells("Op_Bal").Value = "40"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Transaction Updated sucessfully", Ui.Messages)
        ' Edit replaces the balance rather than adding to it: X1's ledger total is 40, not 25 + 40
        ' = 65.
        Assert.Equal(40.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        Assert.Equal(40.0, CDbl(frm.dgdetails.Rows(0).Cells("Op_Bal").Value))
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockOpeningBalanceRefusesABatchWithStockAndABlankQuantity()
        Ui.Login()
        SeedBatches(False)
        ' A GRN row of 5 gives X1 stock before any opening balance is entered.
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'HDOF', 'GRN1', '2026-04-01 00:00:00', 'PB2', 'X1', 5)")
        Dim frm As FrmStockOpBal = OpenStockOpBal()
        frm.cmdAdd.PerformClick()
        Dim i As Integer = frm.dgdetails.Rows.Add()
        TypeCell(frm.dgdetails, i, "PROD_NAME", "PB2")
        TypeCell(frm.dgdetails, i, "Batch_Id", "X1")
        TypeCell(frm.dgdetails, i, "Op_Bal", "25")
        ' The batch is refused as soon as its row is typed, before any save.
        Assert.Contains("Entered Product Already Exists in stockledger ", Ui.Messages)
        i = frm.dgdetails.Rows.Add()
        TypeCell(frm.dgdetails, i, "PROD_NAME", "PB2")
        TypeCell(frm.dgdetails, i, "Batch_Id", "X2")
        ' X2's quantity is left empty, so Save stops with the message. Zero OPBAL rows shows that
        ' neither row was saved.
        frm.dgdetails.Rows(i).Cells("Op_Bal").Value = ""
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Enter Quantity", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndStockLedger WHERE PROD_ID = 'PB2' AND DOC_TYPE = 'OPBAL'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockOpeningBalanceTakesAProductPickedInTheNewRowAndAsksForItsQuantity()
        Ui.Login()
        SeedBatches(False)
        Dim frm As FrmStockOpBal = OpenStockOpBal()
        frm.cmdAdd.PerformClick()
        ' As a user does: the product picked in the grid's new row, the batch typed, the quantity left empty.
        frm.dgdetails.CurrentCell = frm.dgdetails.Rows(0).Cells("PROD_NAME")
        frm.dgdetails.BeginEdit(True)
        ' The product is chosen through the combo editing control, as a user would, rather than by
        ' setting the cell value.
        CType(frm.dgdetails.EditingControl, ComboBox).SelectedValue = "PB2"
        Ui.TypeInCell(frm.dgdetails, 0, "Batch_Id", "X1")
        ' Moving to Op_Bal ends the batch edit, which fills the expiry from X1.
        frm.dgdetails.CurrentCell = frm.dgdetails.Rows(0).Cells("Op_Bal")
        Ui.Pump(2)
        Assert.Equal("31/12/2028", frm.dgdetails.Rows(0).Cells("EXP_Date").Value)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Exactly these two messages appear, in this order; the empty quantity raises nothing
        ' else.
        Assert.Equal(New String() {"Save ", "Please Enter Quantity"}, Ui.Messages.ToArray())
        frm.Close()
    End Sub

    ''' <summary>An opening balance of 5 of PB2 batch X1 stored at HEAD OFFICE, the form opened on it, View and Edit.</summary>
    Private Shared Function EditStoredOpBal() As FrmStockOpBal
        ' DOC_TYPE OPBAL makes this a stored opening balance, which View lists and Edit changes.
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_TYPE, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'HDOF', 'OP1', 'OPBAL', '2026-04-01 00:00:00', 'PB2', 'X1', 5)")
        Dim frm As FrmStockOpBal = OpenStockOpBal()
        frm.cmdView.PerformClick()
        frm.CmdEdit.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub StockOpeningBalanceEditAsksForAQuantityTypedAsZero()
        Ui.Login()
        SeedBatches(False)
        Dim frm As FrmStockOpBal = EditStoredOpBal()
        frm.dgdetails.CurrentCell = frm.dgdetails.Rows(0).Cells("Op_Bal")
        ' BeginEdit returns True once the cell is in edit mode. The text goes into the editing
        ' control, and moving to Batch_Id commits it as typing would.
        Assert.True(frm.dgdetails.BeginEdit(True))
        frm.dgdetails.EditingControl.Text = "0"
        frm.dgdetails.CurrentCell = frm.dgdetails.Rows(0).Cells("Batch_Id")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A quantity of zero is refused on save.
        Assert.Contains("Please Insert Quantity", Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockOpeningBalanceEditKeepsTheStoredBalanceWhenAQuantityIsZero()
        Ui.Login()
        SeedBatches(False)
        Dim frm As FrmStockOpBal = EditStoredOpBal()
        frm.dgdetails.Rows(0).Cells("Op_Bal").Value = "0"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Insert Quantity", Ui.Messages)
        ' The refused edit leaves the stored 5 in place.
        Assert.Equal(5.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' View lists the product's batches at the chosen location, X1 in row 0 and X2 in row 1.
    ''' </summary>
    Private Shared Function OpenMfgExpUpdate() As FrmBatchMfgExpUpdate
        Dim frm As New FrmBatchMfgExpUpdate
        frm.strMnuItem = "mnuMfgExpDateUpdation"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbLOC, "HEAD OFFICE")
        Ui.Pick(frm.cmbprod_name, "ZB2 TEST TAB")
        frm.btnView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub MfgExpUpdateChangesTheDatesOfABatch()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchMfgExpUpdate = OpenMfgExpUpdate()
        Assert.Equal("X1", frm.dgView.Rows(0).Cells("BATCH_ID").Value)
        frm.dgView.Rows(0).Cells("MFG_DATE").Value = New Date(2026, 2, 1)
        frm.dgView.Rows(0).Cells("EXP_DATE").Value = New Date(2029, 6, 30)
        frm.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Updated Sucessfully"))
        Dim dr As DataRow = Rows("SELECT * FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)
        Assert.Equal(New Date(2029, 6, 30), CDate(dr("EXP_DATE")))
        Assert.Equal(New Date(2026, 2, 1), CDate(dr("MFG_DATE")))
        ' Only the edited batch changes; X2 keeps 2028-12-31.
        Assert.Equal(New Date(2028, 12, 31), CDate(Rows("SELECT EXP_DATE FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X2'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MfgExpUpdateRefusesAnExpiryBeforeTheMfgDate()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchMfgExpUpdate = OpenMfgExpUpdate()
        ' An expiry of 2025-06-30 falls before X2's manufacturing date of 2026-01-01, so the
        ' update is refused with a message naming the batch, and nothing is saved.
        frm.dgView.Rows(1).Cells("EXP_DATE").Value = New Date(2025, 6, 30)
        frm.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("Manufacturing Date can't be more than Expiry Date For Batch X2", Ui.Messages)
        Assert.Equal(New Date(2028, 12, 31), CDate(Rows("SELECT EXP_DATE FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X2'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MfgExpUpdateSavesAtTheLocationTheBatchesWereViewedAt()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmBatchMfgExpUpdate = OpenMfgExpUpdate()
        ' The location changes after View, yet the update still writes to HDOF, where the batches
        ' were listed, and BR02's X1 keeps 2028-12-31.
        Ui.Pick(frm.cmbLOC, "ZB2 BRANCH")
        frm.dgView.Rows(0).Cells("EXP_DATE").Value = New Date(2029, 6, 30)
        frm.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Equal(New Date(2029, 6, 30), CDate(Rows("SELECT EXP_DATE FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        Assert.Equal(New Date(2028, 12, 31), CDate(Rows("SELECT EXP_DATE FROM SndBatch WHERE LOC_ID = 'BR02' AND PROD_ID = 'PB2' AND BATCH_ID = 'X1'")(0)(0)))
        frm.Close()
    End Sub

    Private Shared Function OpenDueDate() As FrmDueDate
        ' An invoice of 1000 dated 2026-05-10 and due 2026-06-09, 30 days later, which the grid
        ' shows as 30 credit days. The ledger row records 10 of PB2 X1 going out under the
        ' invoice's id.
        Exec("INSERT INTO SndAccounts (COM_ID, LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('C01', 'HDOF', 'DB2', 'ZB2C', 'ZB2 CHEMISTS', 'D')")
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE) VALUES ('INB2-1', 'C01', 'HDOF', 'L01', 'IN', 1, 'INV/1', '2026-05-10 00:00:00', 'DB2', 1000, '2026-06-09 00:00:00')")
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'HDOF', 'INB2-1', '2026-05-10 00:00:00', 'PB2', 'X1', -10)")
        Dim frm As New FrmDueDate
        frm.strMnuItem = "mnuDueDate"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.cmbLOB, "PHARMA")
        Ui.Pick(frm.cmbLOC, "HEAD OFFICE")
        ' The range 2026-05-01 to 2026-05-31 covers the invoice date.
        frm.dtpFromDate.Value = New Date(2026, 5, 1)
        frm.dtpToDate.Value = New Date(2026, 5, 31)
        frm.btnView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub DueDateChangesTheDueDateOfAnInvoice()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmDueDate = OpenDueDate()
        Assert.Equal(2, frm.dgView.Rows.Count)
        Assert.Equal("ZB2 CHEMISTS", frm.dgView.Rows(0).Cells("Customer Name").Value)
        Assert.Equal(30, CInt(frm.dgView.Rows(0).Cells("Credit Days").Value))
        frm.dgView.Rows(0).Cells("Due Date").Value = New Date(2026, 6, 30)
        frm.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Due Date Updated Sucessfully"))
        Assert.Equal(New Date(2026, 6, 30), CDate(Rows("SELECT DUE_DATE FROM SndDocument WHERE DOC_ID = 'INB2-1'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DueDateSavesTwiceInARowWithACellCurrent()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmDueDate = OpenDueDate()
        ' Each pass reloads the grid, makes the Due Date cell current, edits it and saves. The
        ' second date, 2026-07-01, must overwrite the first.
        For Each dt As Date In {New Date(2026, 6, 30), New Date(2026, 7, 1)}
            frm.btnView.PerformClick()
            Ui.Pump()
            frm.dgView.CurrentCell = frm.dgView.Rows(0).Cells("Due Date")
            frm.dgView.Rows(0).Cells("Due Date").Value = dt
            frm.btnUpdate.PerformClick()
            Ui.Paint(frm.dgView)
        Next
        Assert.Equal(New Date(2026, 7, 1), CDate(Rows("SELECT DUE_DATE FROM SndDocument WHERE DOC_ID = 'INB2-1'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DueDateRefusesADueDateBeforeTheInvoice()
        Ui.Login()
        SeedBatches()
        Dim frm As FrmDueDate = OpenDueDate()
        ' 2026-05-01 falls before the invoice date of 2026-05-10, so it is refused and the stored
        ' 2026-06-09 stays.
        frm.dgView.Rows(0).Cells("Due Date").Value = New Date(2026, 5, 1)
        frm.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("Due date Should Not be less than Invoice Date / LR Date", Ui.Messages)
        Assert.Equal(New Date(2026, 6, 9), CDate(Rows("SELECT DUE_DATE FROM SndDocument WHERE DOC_ID = 'INB2-1'")(0)(0)))
        frm.Close()
    End Sub

End Class

' Drives the return screens against a database rebuilt for every test: the tax dialog, division
' transfer between teams, non-saleable stock transfer and receipt, and issue to scrap or to a
' location. Each test seeds rows straight into tables, works a form through its controls as a user
' would, then checks the messages shown and the rows written. The shared helpers open a form in
' one mode (transaction type, menu item, caption) and press its first buttons, so tests only fill
' the fields under test. Login comes before seeding and opening a form, and each prompt's answer
' is given before the click that raises it.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Purchase returns, issue to scrap / location / received, non-saleable STN and GRN, division transfer, the tax dialog.</summary>
<Collection("UI")>
Public Class ReturnTests

    ''' <summary>
    ''' The framework builds a new instance for every test, so this constructor runs before each
    ''' one; the Collection attribute keeps these tests from running at the same time as the other
    ''' UI tests.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    <Fact>
    Public Sub TaxDialogShowsTheElementsOfADocumentAndTheirTotal()
        Ui.Login()
        ' The elements follow EL_POS: gross 110, a 10 percent trade discount of 10 with effect 'L'
        ' that leaves 100, 12 percent GST of 12 that gives 112 (the DOC_AMT), then a net value
        ' row. The grid is expected to have four rows with GST third and a Total of 112 last, so
        ' the net value element does not appear under its own name.
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, DOC_AMT) VALUES ('HDOF/DBNT/T1', 'C01', 'HDOF', 'L01', 'DBNT', 901, 112)")
        BusServices.Db.Execute("INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES " & _
            "('HDOF/DBNT/T1', '01', 'GROSS VALUE', '1', 0, 110, 'A', 110), ('HDOF/DBNT/T1', '03', 'TRADE DISCOUNT', '2', 10, 10, 'L', 100), " & _
            "('HDOF/DBNT/T1', '06', 'GST', '3', 12, 12, 'A', 112), ('HDOF/DBNT/T1', '20', 'NET VALUE', '5', 0, 112, '', 112)")
        Dim frm As New FrmTax
        frm.Doc_Id = "HDOF/DBNT/T1"
        frm.blnCn = False
        frm.Show()
        Ui.Pump()
        ' The grid is bound to a DataSet, and its rows sit in the table "Tax"; the cast fails the
        ' test if the form binds anything else.
        Dim dt As DataTable = CType(frm.dgTax.DataSource, DataSet).Tables("Tax")
        Assert.Equal(4, dt.Rows.Count)
        Assert.Equal("GST", dt.Rows(2)("ele_name"))
        Assert.Equal("Total", dt.Rows(3)("ele_name"))
        Assert.Equal(112.0, CDbl(dt.Rows(3)("ele_value")))
        frm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.True(frm.IsDisposed)
    End Sub

    ''' <summary>A second team at the head office and a batch of its own with stock.</summary>
    Private Shared Sub SeedSecondTeam(ByVal dblQty As Double, Optional ByVal strHold As String = "N")
        ' The two values fill the '?' placeholders in order, hold flag first, then quantity; the
        ' flag defaults to "N", and the refusal test passes "Y".
        BusServices.Db.Execute("INSERT INTO SndHoLob (LOB_ID, LOB_NAME, COM_ID) VALUES ('L02', 'GENERICS', 'C01')")
        BusServices.Db.Execute("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, BATCH_HOLD, EXP_DATE, QTY) VALUES ('C01', 'L02', 'HDOF', 'P00001', 'DV001', ?, '2028-12-31', ?)", strHold, dblQty)
    End Sub

    Private Shared Function OpenDivisionTransfer() As FrmDivisionTransfer
        ' Source team and View come first so that FlxDetails has a row 1; row 1 then gets the
        ' product and batch, leaving tests only a quantity to type before Update.
        Dim frm As New FrmDivisionTransfer
        frm.strMnuItem = "mnuDivisionTransfer"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbSourceTeam, "GENERICS")
        frm.cmbView.PerformClick()
        Ui.Pump()
        frm.FlxDetails.Row = 1
        Ui.Pick(frm.icmbProduct, "PARACETAMOL 500MG TAB")
        ' Selecting a product in code moves no focus, so OnValidated is raised directly; whatever
        ' the form does on leaving the product has then run before DV001 is picked.
        Raise(frm.icmbProduct, "OnValidated", EventArgs.Empty)
        Ui.Pick(frm.icmbBatch, "DV001")
        Return frm
    End Function

    <Fact>
    Public Sub DivisionTransferMovesABatchOfAnotherTeamToTheCurrentTeam()
        Ui.Login()
        SeedSecondTeam(40)
        Dim frm As FrmDivisionTransfer = OpenDivisionTransfer()
        Assert.Equal("40", frm.FlxDetails.get_TextMatrix(1, 7))
        frm.txtTransferQty.Text = "40"
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Division Transfer No. "))
        ' One DVTR document keeps the source team in ORDER_NO, with two ledger lines of opposite
        ' sign: 40 out of L02 and 40 into L01. Once all 40 have moved, the batch row itself
        ' belongs to L01.
        Dim dr As DataRow = Rows("SELECT DOC_ID, ORDER_NO FROM SndDocument WHERE DOC_TYPE = 'DVTR'")(0)
        Assert.Equal("L02", dr("ORDER_NO"))
        Assert.Equal(-40.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND LOB_ID = 'L02'", dr("DOC_ID"))(0)("QTY")))
        Assert.Equal(40.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND LOB_ID = 'L01'", dr("DOC_ID"))(0)("QTY")))
        Assert.Equal("L01", Rows("SELECT LOB_ID FROM SndBatch WHERE LOC_ID = 'HDOF' AND BATCH_ID = 'DV001'")(0)("LOB_ID"))
    End Sub

    <Fact>
    Public Sub DivisionTransferRefusesABatchOnHoldAndARowWithoutQuantity()
        Ui.Login()
        SeedSecondTeam(40, "Y")
        Dim frm As FrmDivisionTransfer = OpenDivisionTransfer()
        ' With no quantity typed, Update is refused first; only with 10 entered is the batch's "Y"
        ' hold flag reached. Neither attempt writes a DVTR document.
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select atleast one Product", Ui.Messages)
        frm.txtTransferQty.Text = "10"
        frm.cmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Can not do Division Transfer,Product available in Batch"))
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'DVTR'").Count)
    End Sub

    ''' <summary>Non-saleable stock of a customer's return at a location.</summary>
    Private Shared Sub SeedNonSaleable(ByVal strLoc As String, ByVal strDocId As String, ByVal strBatch As String, ByVal dblQty As Double)
        ' OUT_QTY is not given here; the test that fails to save reads it back as 0.
        BusServices.Db.Execute("INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CN_ID, PROD_ID, BATCH_ID, REASON_ID, STORAGE_ID, QTY) " & _
            "VALUES ('C01', 'L01', ?, ?, '7', '7', '2026-04-02 00:00:00', 'S0001', 'CN7', 'P00001', ?, 'NS', 'NS', ?)", strLoc, strDocId, strBatch, dblQty)
    End Sub

    Private Shared Function OpenNonSaleableSTN(ByVal strTranType As String, ByVal strMenu As String, ByVal strText As String) As FrmNonSaleableSTN
        ' TranType picks the mode: "L" sends stock to another location and "R" receives a note, as
        ' the tests below use it.
        Dim frm As New FrmNonSaleableSTN
        frm.TranType = strTranType
        frm.strMnuItem = strMenu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub NonSaleableSTNSendsTheStockToAnotherLocationAndFindsTheNote()
        LoginAtDepot()
        SeedNonSaleable("PNDP", "PNDP/RGA/000007", "PB001", 10)
        Dim frm As FrmNonSaleableSTN = OpenNonSaleableSTN("L", "mnuNonSaleableSTN", "Nonsalable Stock Transfer")
        Ui.Pick(frm.cmbToLoc, "HEAD OFFICE")
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' One row, all 10 available; ticking Cells(0) takes that line into the note.
        Assert.Equal(1, frm.dgDetails.Rows.Count)
        Assert.Equal("10", frm.dgDetails.Rows(0).Cells("AVL_QTY").Value.ToString)
        frm.dgDetails.Rows(0).Cells(0).Value = True
        frm.txtRefNo.Text = "NS-REF-1"
        frm.txtRemark.Text = "damaged goods to head office"
        ' After the save, the source row's OUT_QTY carries the 10 sent, and the note has TRAN_TYPE
        ' "L", destination HDOF and status "P". The receipt test shows that status turning to "R".
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Sucessfully"))
        Assert.Equal(10.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = 'PNDP/RGA/000007'")(0)("OUT_QTY")))
        Dim dr As DataRow = Rows("SELECT H.TO_LOC_ID, H.STN_STATUS, D.OUT_QTY FROM SndNSTransfer H INNER JOIN SndNSTransferDetail D ON D.DOC_ID = H.DOC_ID WHERE H.LOC_ID = 'PNDP' AND H.TRAN_TYPE = 'L'")(0)
        Assert.Equal("HDOF", dr("TO_LOC_ID"))
        Assert.Equal("P", dr("STN_STATUS"))
        Assert.Equal(10.0, CDbl(dr("OUT_QTY")))
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.dgView.Rows.Count)
        Assert.Equal("NS-REF-1", frm.dgView.Rows(0).Cells("REF_NO").Value)
        Assert.Equal("HEAD OFFICE", frm.dgView.Rows(0).Cells("LOC_NAME").Value)
    End Sub

    <Fact>
    Public Sub NonSaleableSTNWithoutRemarksSavesNothing()
        LoginAtDepot()
        SeedNonSaleable("PNDP", "PNDP/RGA/000007", "PB001", 10)
        Dim frm As FrmNonSaleableSTN = OpenNonSaleableSTN("L", "mnuNonSaleableSTN", "Nonsalable Stock Transfer")
        Ui.Pick(frm.cmbToLoc, "HEAD OFFICE")
        frm.cmdView.PerformClick()
        Ui.Pump()
        frm.dgDetails.Rows(0).Cells(0).Value = True
        Ui.Answer("Yes")
        ' A line is ticked and Yes is given, but no remark: the save is refused before anything is
        ' written, so there is no note header and OUT_QTY stays 0.
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please enter remarks", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndNSTransfer").Count)
        Assert.Equal(0.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock")(0)("OUT_QTY")))
    End Sub

    <Fact>
    Public Sub NonSaleableGRNReceivesANoteFromAnotherLocation()
        LoginAtDepot()
        SeedNonSaleable("HDOF", "HDOF/RGA/000003", "HB001", 8)
        ' The outgoing note from HDOF is made through the service's Insert call rather than the
        ' form, from a one-line table in the column layout that call reads: 8 of HB001 sent,
        ' nothing received.
        Dim dsNote As New DataSet
        Dim dt As DataTable = dsNote.Tables.Add("Lines")
        For Each strCol As String In New String() {"DOC_ID", "Prod_ID", "Batch_ID", "ScrapQty", "RecQty", "CN_ID", "REASON_ID"}
            dt.Columns.Add(strCol)
        Next
        dt.Rows.Add("HDOF/RGA/000003", "P00001", "HB001", "8", "", "CN7", "NS")
        Dim strMsg As String = New BusServices.WsNonSaleableSTN.WsNonSaleableSTN().Insert("C01", "L01", "HDOF", "2026", "02/04/2026", "to depot", "ADM", 0, "", New Date(1899, 1, 1), dsNote, "NS", "PNDP")
        Assert.Contains("Sucessfully", strMsg)

        Dim frm As FrmNonSaleableSTN = OpenNonSaleableSTN("R", "mnuNonSaleableGRN", "Nonsalable Stock Receipt")
        Ui.Pick(frm.cmbToLoc, "HEAD OFFICE")
        ' Validated is raised on the location combo, so the notes for HEAD OFFICE are listed in
        ' cmbSTNno before note "1" is picked.
        Raise(frm.cmbToLoc, "OnValidated", EventArgs.Empty)
        Ui.Pick(frm.cmbSTNno, "1")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.dgDetails.Rows.Count)
        ' Only 6 of the 8 are received. The first save is refused for the missing reference
        ' number; with a reference and a ticked reference date, the second one goes through.
        frm.dgDetails.Rows(0).Cells("REC_QTY").Value = "6"
        frm.txtRemark.Text = "received at depot"
        frm.cmdView.Focus()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Enter Reference Number", Ui.Messages)
        frm.txtRefNo.Text = "LR-55"
        frm.dtpRefDate.Checked = True
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Nonsaleable Stock Receipt No. "))
        ' The 6 become non-saleable stock at PNDP and the sending note is marked "R". The
        ' receipt's detail keeps both quantities: 8 sent as REF_QTY and 6 taken in as IN_QTY.
        Assert.Equal(6.0, CDbl(Rows("SELECT QTY FROM SndNonSaleableStock WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'HB001'")(0)("QTY")))
        Assert.Equal("R", Rows("SELECT STN_STATUS FROM SndNSTransfer WHERE TRAN_TYPE = 'L'")(0)("STN_STATUS"))
        Dim drRec As DataRow = Rows("SELECT D.REF_QTY, D.IN_QTY FROM SndNSTransferDetail D INNER JOIN SndNSTransfer H ON H.DOC_ID = D.DOC_ID WHERE H.TRAN_TYPE = 'R'")(0)
        Assert.Equal(8.0, CDbl(drRec("REF_QTY")))
        Assert.Equal(6.0, CDbl(drRec("IN_QTY")))
    End Sub

    Private Shared Function OpenIssueToScrap(ByVal strTranType As String, ByVal strMenu As String, ByVal strText As String) As frmIssueToScrap
        Dim frm As New frmIssueToScrap
        frm.TranType = strTranType
        frm.strMnuItem = strMenu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub IssueToScrapTakesTheScrappedQuantityOutOfTheReasonsStock()
        LoginAtDepot()
        ' Two lines of one batch and reason, 3 then 5, so a scrap quantity has to be spread over
        ' them.
        BusServices.Db.Execute("INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, REASON_ID, STORAGE_ID, QTY) VALUES " & _
            "('C01', 'L01', 'PNDP', 'PNDP/RGA/000001', '2026-04-01 00:00:00', 'P00001', 'PB001', 'A000005', 'A000005', 3), " & _
            "('C01', 'L01', 'PNDP', 'PNDP/RGA/000002', '2026-04-02 00:00:00', 'P00001', 'PB001', 'A000005', 'A000005', 5)")
        Dim frm As frmIssueToScrap = OpenIssueToScrap("I", "mnuIssueToScrap", "Issue To Scrap")
        Ui.Pick(frm.cmbReason, "BREAKAGE/DAMAGE")
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' View merges both lines into one grid row: batch in column 4, available 3 + 5 = 8 in
        ' column 6, and the quantity to scrap goes in column 7.
        Assert.Equal("PB001", frm.FlxDet.get_TextMatrix(1, 4))
        Assert.Equal("8", frm.FlxDet.get_TextMatrix(1, 6))
        ' 9 exceeds the 8 available, so the save is refused with nothing written; 4 then succeeds.
        frm.FlxDet.set_TextMatrix(1, 7, "9")
        frm.txtRemark.Text = "broken strips"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Scrap Qty cannot be greater and available qty", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndNSTransfer").Count)
        frm.FlxDet.set_TextMatrix(1, 7, "4")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Issue To Scrap No. ") AndAlso m.Contains("Successfully"))
        ' The 4 comes from the earlier line first: all 3 of PNDP/RGA/000001, then the remaining 4
        ' - 3 = 1 from PNDP/RGA/000002. The note keeps the lines' storage, A000005.
        Assert.Equal(3.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = 'PNDP/RGA/000001'")(0)("OUT_QTY")))
        Assert.Equal(1.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = 'PNDP/RGA/000002'")(0)("OUT_QTY")))
        Assert.Equal("A000005", Rows("SELECT STORAGE_ID FROM SndNSTransfer WHERE TRAN_TYPE = 'I'")(0)("STORAGE_ID"))
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.dgvFind.Rows.Count)
        Assert.Equal("broken strips", frm.dgvFind.Rows(0).Cells("REMARKS").Value)
    End Sub

    ''' <summary>The reason's stock viewed, the quantity and the remark on its first line, then Save with the save prompt answered by the button.</summary>
    Private Shared Sub SaveFirstLine(ByVal frm As frmIssueToScrap, ByVal strReason As String, ByVal strQty As String, ByVal strRemark As String, ByVal strAnswer As String)
        Ui.Pick(frm.cmbReason, strReason)
        frm.cmdView.PerformClick()
        Ui.Pump()
        frm.FlxDet.set_TextMatrix(1, 7, strQty)
        frm.txtRemark.Text = strRemark
        Ui.Answer(strAnswer)
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub IssueToScrapSavesAfterTheSavePromptWasAnsweredNo()
        LoginAtDepot()
        BusServices.Db.Execute("INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, REASON_ID, STORAGE_ID, QTY) VALUES " & _
            "('C01', 'L01', 'PNDP', 'PNDP/RGA/000003', '2026-04-01 00:00:00', 'P00001', 'PB001', 'A000005', 'A000005', 5)")
        Dim frm As frmIssueToScrap = OpenIssueToScrap("I", "mnuIssueToScrap", "Issue To Scrap")
        ' The first save's prompt gets No and the second gets Yes. An OUT_QTY of 2 rather than 4
        ' shows the save answered No wrote nothing.
        SaveFirstLine(frm, "BREAKAGE/DAMAGE", "2", "torn cartons", "No")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Issue To Scrap No. ") AndAlso m.Contains("Successfully"))
        Assert.Equal(2.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = 'PNDP/RGA/000003'")(0)("OUT_QTY")))
    End Sub

    <Fact>
    Public Sub IssueToLocationSendsTheStockToTheChosenLocation()
        LoginAtDepot()
        BusServices.Db.Execute("INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, REASON_ID, STORAGE_ID, QTY) VALUES " & _
            "('C01', 'L01', 'PNDP', 'PNDP/RGA/000007', '2026-04-01 00:00:00', 'P00001', 'PB001', 'A000006', 'A000006', 10)")
        Dim frm As frmIssueToScrap = OpenIssueToScrap("L", "mnuIssueToLocation", "Nonsalable Stock Transfer")
        ' In location mode the save is refused until a destination is chosen; the second save then
        ' sends all 10 to HDOF.
        SaveFirstLine(frm, "EXPIRED STOCK", "10", "to head office", "Yes")
        Assert.Contains("Please Select To Location", Ui.Messages)
        Ui.Pick(frm.cmbToLoc, "HEAD OFFICE")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Nonsaleable Stock Transfer No. "))
        Assert.Equal("HDOF", Rows("SELECT TO_LOC_ID FROM SndNSTransfer WHERE TRAN_TYPE = 'L'")(0)("TO_LOC_ID"))
        Assert.Equal(10.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = 'PNDP/RGA/000007'")(0)("OUT_QTY")))
    End Sub

End Class

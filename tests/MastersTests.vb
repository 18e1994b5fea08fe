' Drives the master-data forms for states, reasons and receivers, transporters, suppliers and
' sales tax forms through their buttons and grids, as a user would, and checks both the rows
' written and the messages shown. Each test starts from the fresh database the constructor builds
' and logs in. It then opens a form through an Open helper that sets the menu item and caption
' before Show and pumps messages so the load work has run. Most tests go Add, Save, Find, double
' click a grid row, Edit and Save. They then try input the form must refuse and check that the row
' count did not move.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Masters: states, reasons and receivers, transporters, suppliers and sales tax forms.</summary>
<Collection("UI")>
Public Class MastersTests

    ''' <summary>
    ''' Every test gets a new database, so codes asserted as fixed values below, such as SUP0001 and
    ''' TF002, depend only on the seeded data.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A left mouse press on a grid cell, as a user's first click gives it (sets MouseRow and MouseCol).</summary>
    Private Shared Sub ClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        ' Row and Col must point at the cell first, because CellLeft and CellTop report the
        ' position of the current cell.
        flx.Row = intRow
        flx.Col = intCol
        ' MSFlexGrid gives CellLeft and CellTop in twips. Dividing by 15 converts them to pixels
        ' at 96 DPI, and adding 3 lands the point just inside the cell. For example, a CellLeft of
        ' 1500 gives x = 1500 \ 15 + 3 = 103.
        Dim intX As Integer = flx.CellLeft \ 15 + 3
        Dim intY As Integer = flx.CellTop \ 15 + 3
        ' The grid records MouseRow and MouseCol from this press, and the forms read them when a
        ' later double click decides which row or header was hit.
        Raise(flx, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, intX, intY, 0))
    End Sub

    Private Shared Function OpenState() As FrmState
        Dim frm As New FrmState
        ' The menu item name and caption are set before Show, matching what opening from the main
        ' menu supplies. Pump then lets the load work finish before the test touches any control.
        frm.strMnuItem = "mnuState"
        frm.Text = "States Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub StatesAreAddedFoundEditedAndDeleted()
        Ui.Login()
        Dim intBefore As Integer = Rows("SELECT * FROM SndHoState").Count
        Dim frm As FrmState = OpenState()
        Ui.Answer("Yes")
        ' Each short name is the first two letters of its state, so the second state's short name
        ' is RA, which is checked below.
        For Each strName As String In New String() {"KERALA", "RAJASTHAN"}
            frm.CmdAdd.PerformClick()
            frm.txtName.Text = strName
            frm.txtShortName.Text = strName.Substring(0, 2)
            frm.CmdSave.PerformClick()
        Next
        ' Both adds were saved, and the new rows carry company C01.
        Assert.Equal(intBefore + 2, Rows("SELECT * FROM SndHoState").Count)
        Dim dtr As DataRow = Rows("SELECT * FROM SndHoState WHERE STATE_NAME = 'RAJASTHAN'")(0)
        Assert.Equal("RA", dtr("STATE_SHORT"))
        Assert.Equal("C01", dtr("COM_ID"))

        ' Find by the start of the name, pick the row in the grid, edit it.
        frm.txtName.Text = "RAJ"
        ' Find matches names that start with the text, so RAJ finds only the second state. One
        ' header row plus one match makes Rows equal 2, and the form switches to its list tab.
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxList.Rows)
        Assert.Same(frm.sstabList, frm.tabState.SelectedTab)
        ' Row 1 is the first data row under the header. The double click loads that row into the
        ' entry fields, and txtCode then holds the id used in the query below.
        frm.flxList.Row = 1
        DoubleClick(frm.flxList)
        Assert.Equal("RAJASTHAN", frm.txtName.Text)
        Dim strId As String = frm.txtCode.Text
        frm.CmdEdit.PerformClick()
        frm.txtShortName.Text = "RJ"
        frm.CmdSave.PerformClick()
        Assert.Equal("RJ", Rows("SELECT STATE_SHORT FROM SndHoState WHERE STATE_ID = ?", strId)(0)(0))

        ' All the states listed with a blank filter. Add and Edit switch Delete off until the form is
        ' opened again (BrowseState leaves it alone): delete in a fresh form.
        frm.CmdFind.PerformClick()
        ' A blank filter lists every state: the seeded ones, the two just added, and the header
        ' row.
        Assert.Equal(intBefore + 2 + 1, frm.flxList.Rows)
        ' Delete stays disabled here because of the earlier Add and Edit in this form, which is
        ' why the delete is done in a newly opened form.
        Assert.False(frm.CmdDelete.Enabled)
        frm.Close()
        frm = OpenState()
        frm.txtName.Text = "KERA"
        frm.CmdFind.PerformClick()
        frm.flxList.Row = 1
        DoubleClick(frm.flxList)
        frm.CmdDelete.PerformClick()
        ' Only the first added state is removed. The second remains, so the count ends one above
        ' where it started.
        Assert.Empty(Rows("SELECT * FROM SndHoState WHERE STATE_NAME = 'KERALA'"))
        Assert.Equal(intBefore + 1, Rows("SELECT * FROM SndHoState").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AStateNeedsANameAndAnUnusedOne()
        Ui.Login()
        Dim intBefore As Integer = Rows("SELECT * FROM SndHoState").Count
        Dim frm As FrmState = OpenState()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        frm.txtShortName.Text = "XX"
        ' A blank name is refused before anything is written.
        frm.CmdSave.PerformClick()
        Assert.Contains("State Name Cannot Be Blank", Ui.Messages)
        ' MAHARASHTRA is already in the seeded data, so the duplicate check refuses it.
        frm.txtName.Text = "MAHARASHTRA"
        frm.CmdSave.PerformClick()
        Assert.Contains("State name entered is already exists.", Ui.Messages)
        ' Neither refused save added a row.
        Assert.Equal(intBefore, Rows("SELECT * FROM SndHoState").Count)
        frm.Close()

        ' The head office's state can't be deleted.
        frm = OpenState()
        frm.txtName.Text = "MAHA"
        frm.CmdFind.PerformClick()
        frm.flxList.Row = 1
        DoubleClick(frm.flxList)
        ' The seeded state MH is used by a location, so the delete is refused. The message is
        ' matched as a substring, because it may carry more text around the sentence.
        frm.CmdDelete.PerformClick()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("State MH is used by a location and cannot be deleted."))
        Assert.Equal(intBefore, Rows("SELECT * FROM SndHoState").Count)
        frm.Close()
    End Sub

    Private Shared Function OpenReasons(ByVal strType As String, ByVal strMnuItem As String) As FrmReasonMaster
        Dim frm As New FrmReasonMaster
        frm.FrmType = strType
        frm.strMnuItem = strMnuItem
        ' Only the reason mode gets a caption here. For other types the caption is whatever the
        ' form sets itself.
        If strType = "REASON" Then frm.Text = "Reason Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub ReasonsAreAddedFoundAndEdited()
        Ui.Login()
        Dim intBefore As Integer = Rows("SELECT * FROM SndHoReason").Count
        Dim frm As FrmReasonMaster = OpenReasons("REASON", "mnuReasonMaster")
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        ' The source picked sets the prefix of the generated id: RGA gives R001 and Credit Note
        ' gives C001, as the asserts below show.
        Ui.Pick(frm.icmbSourceID, "RGA")
        frm.txtReasonName.Text = "LEAKED IN TRANSIT"
        frm.chkUpdateStock.Checked = True
        frm.CmdSave.PerformClick()
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.icmbSourceID, "Credit Note")
        frm.txtReasonName.Text = "RATE DIFFERENCE"
        frm.CmdSave.PerformClick()
        ' The first reason's save message names R001.
        Assert.Contains("Saved with code R001", Ui.Messages)
        Dim dtr As DataRow = Rows("SELECT * FROM SndHoReason WHERE REASON_ID = 'C001'")(0)
        Assert.Equal("RATE DIFFERENCE", dtr("REASON_NAME"))
        ' The unchecked stock box is stored as N and the checked one as Y. FRM_TYPE records the
        ' mode the form was opened in.
        Assert.Equal("N", dtr("UPDATE_STOCK"))
        Assert.Equal("REASON", dtr("FRM_TYPE"))
        Assert.Equal("Y", Rows("SELECT UPDATE_STOCK FROM SndHoReason WHERE REASON_ID = 'R001'")(0)(0))

        ' Find by name, load the row, edit its name and type.
        frm.txtReasonName.Text = "LEAKED"
        frm.CmdFind.PerformClick()
        ' The grid holds the header plus the one reason whose name starts with LEAKED.
        Assert.Equal(2, frm.flxReason.Rows)
        frm.flxReason.Row = 1
        DoubleClick(frm.flxReason)
        Assert.Equal("R001", frm.txtReasonID.Text)
        ' Loading the row sets the source combo back to the saved source.
        Assert.Equal("RGA", frm.icmbSourceID.Text)
        frm.CmdEdit.PerformClick()
        frm.txtReasonName.Text = "LEAKED ON ARRIVAL"
        frm.CmdSave.PerformClick()
        Assert.Equal("LEAKED ON ARRIVAL", Rows("SELECT REASON_NAME FROM SndHoReason WHERE REASON_ID = 'R001'")(0)(0))

        ' A reason needs its type and its name.
        frm.CmdAdd.PerformClick()
        frm.txtReasonName.Text = "NO TYPE"
        ' With no source picked, the save is refused for the source. With a source but a blank
        ' name, it is refused for the name.
        frm.CmdSave.PerformClick()
        Assert.Contains("Select a Source for Reason", Ui.Messages)
        Ui.Pick(frm.icmbSourceID, "RGA")
        frm.txtReasonName.Text = ""
        frm.CmdSave.PerformClick()
        Assert.Contains("Enter Reason Name ", Ui.Messages)
        ' Only the two valid saves reached the table.
        Assert.Equal(intBefore + 2, Rows("SELECT * FROM SndHoReason").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AMiscellaneousReasonStaysMiscellaneousWhenEdited()
        Ui.Login()
        Dim frm As FrmReasonMaster = OpenReasons("REASON", "mnuReasonMaster")
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.icmbSourceID, "RGA")
        frm.txtReasonName.Text = "SAMPLES"
        ' The miscellaneous box is stored as IS_MISC. Loading the row must tick it again, and the
        ' edited save must keep it.
        frm.Chkismisce.Checked = True
        frm.CmdSave.PerformClick()
        frm.txtReasonName.Text = "SAMPLES"
        frm.CmdFind.PerformClick()
        frm.flxReason.Row = 1
        DoubleClick(frm.flxReason)
        Assert.True(frm.Chkismisce.Checked)
        frm.CmdEdit.PerformClick()
        frm.txtReasonName.Text = "FREE SAMPLES"
        frm.CmdSave.PerformClick()
        ' The row is looked up by its new name, so the row found is the edited one.
        Assert.Equal("Y", Rows("SELECT IS_MISC FROM SndHoReason WHERE REASON_NAME = 'FREE SAMPLES'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReceiversAreKeptApartFromReasons()
        Ui.Login()
        Dim frm As FrmReasonMaster = OpenReasons("RECEIV", "mnuReceiverMst")
        ' In receiver mode the name label reads Receiver Name.
        Assert.Equal("Receiver Name", frm.lblName.Text)
        Ui.Answer("Yes")
        For Each strName As String In New String() {"CENTRAL STORES", "QUALITY LAB"}
            frm.CmdAdd.PerformClick()
            frm.txtReasonName.Text = strName
            frm.CmdSave.PerformClick()
        Next
        ' The test sets neither a source nor the stock box, yet receivers are stored with
        ' SOURCE_ID I, UPDATE_STOCK Y and FRM_TYPE RECEIV.
        Assert.Equal(2, Rows("SELECT * FROM SndHoReason WHERE SOURCE_ID = 'I' AND UPDATE_STOCK = 'Y' AND FRM_TYPE = 'RECEIV'").Count)
        frm.CmdFind.PerformClick()
        ' A blank filter in receiver mode lists only receivers: the header plus the two just
        ' added. Column 2 holds the name.
        Assert.Equal(3, frm.flxReason.Rows)
        Assert.Equal("CENTRAL STORES", frm.flxReason.get_TextMatrix(1, 2))
        frm.Close()

        ' The reason master does not list receivers: only the other reasons.
        frm = OpenReasons("REASON", "mnuReasonMaster")
        frm.CmdFind.PerformClick()
        ' Reason mode lists every reason whose source is not I, plus the header row, and none of
        ' the receiver names appears in column 2.
        Assert.Equal(Rows("SELECT * FROM SndHoReason WHERE SOURCE_ID <> 'I'").Count + 1, frm.flxReason.Rows)
        For intRow As Integer = 1 To frm.flxReason.Rows - 1
            Assert.DoesNotContain(frm.flxReason.get_TextMatrix(intRow, 2), New String() {"CENTRAL STORES", "QUALITY LAB"})
        Next
        frm.Close()
    End Sub

    Private Shared Function OpenTransporter() As FrmTransporter
        Dim frm As New FrmTransporter
        frm.strMnuItem = "mnuTransporter"
        frm.Text = "Transporter Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub TransportersAreAddedFoundAndEdited()
        Ui.Login()
        ' The code is the next after the transporters already there (TR0001 in an empty table).
        Dim intBefore As Integer = Rows("SELECT * FROM SndTransporter").Count
        ' An empty table gives TR0001. With three transporters already present, Format(4, "0000")
        ' would give TR0004.
        Dim strId As String = "TR" & Format(intBefore + 1, "0000")
        Dim frm As FrmTransporter = OpenTransporter()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        frm.txtTransporter_Name.Text = "BLUE DART"
        frm.txtPerson.Text = "R. Kulkarni"
        frm.txtCity.Text = "NASHIK"
        Ui.Pick(frm.icmbState_ID, "MAHARASHTRA")
        frm.TxtGSTNO.Text = "27AAACB0446L1ZS"
        frm.CmdSave.PerformClick()
        frm.CmdAdd.PerformClick()
        frm.txtTransporter_Name.Text = "GATI EXPRESS"
        frm.txtCity.Text = "MUMBAI"
        Ui.Pick(frm.icmbState_ID, "MAHARASHTRA")
        frm.TxtGSTNO.Text = "27AAFCS1234K1Z1"
        frm.CmdSave.PerformClick()
        ' The first save's message carries that code.
        Assert.Contains("Transporter saved with code " & strId, Ui.Messages)
        Dim dtr As DataRow = Rows("SELECT * FROM SndTransporter WHERE TRANSPORTER_ID = ?", strId)(0)
        Assert.Equal("BLUE DART", dtr("TRANSPORTER_NAME"))
        Assert.Equal("MH", dtr("STATE_ID"))
        ' The location stored is HDOF, and the state id MH comes from the state picked by name.
        Assert.Equal("HDOF", dtr("LOC_ID"))
        Assert.Equal("27AAACB0446L1ZS", dtr("GST_NO"))

        ' Find by city, load the row with its details, edit it.
        frm.txtCity.Text = "NAS"
        ' The partial city NAS finds only the first transporter. Column 3 shows its state by name
        ' rather than by id.
        frm.CmdFind.PerformClick()
        Assert.Equal(2, frm.flxTransporter.Rows)
        Assert.Equal("MAHARASHTRA", frm.flxTransporter.get_TextMatrix(1, 3))
        frm.flxTransporter.Row = 1
        DoubleClick(frm.flxTransporter)
        ' The double click also loads fields the grid does not show, such as the contact person
        ' and the GST number.
        Assert.Equal("R. Kulkarni", frm.txtPerson.Text)
        Assert.Equal("27AAACB0446L1ZS", frm.TxtGSTNO.Text)
        frm.CmdEdit.PerformClick()
        frm.txtPerson.Text = "S. Joshi"
        frm.CmdSave.PerformClick()
        Assert.Equal("S. Joshi", Rows("SELECT PERSON FROM SndTransporter WHERE TRANSPORTER_ID = ?", strId)(0)(0))

        ' A transporter needs its state and GST number; a name already there is refused.
        frm.CmdAdd.PerformClick()
        frm.txtTransporter_Name.Text = "TCI FREIGHT"
        frm.CmdSave.PerformClick()
        ' With no state picked the save is refused for the state. Once a state is picked, the
        ' missing GST number is refused next.
        Assert.Contains("Select Transporter's State  ", Ui.Messages)
        Ui.Pick(frm.icmbState_ID, "MAHARASHTRA")
        frm.CmdSave.PerformClick()
        Assert.Contains("Enter GST/Registration No ", Ui.Messages)
        ' This name differs from the stored one only in case and is still refused, so the
        ' duplicate check ignores case. A GST number is given so that only the duplicate rule can
        ' fail.
        frm.txtTransporter_Name.Text = "Blue Dart"
        frm.TxtGSTNO.Text = "27X"
        frm.CmdSave.PerformClick()
        Assert.Contains("ERROR: Transporter Blue Dart already exists.", Ui.Messages)
        ' Only the first two transporters were written.
        Assert.Equal(intBefore + 2, Rows("SELECT * FROM SndTransporter").Count)
        frm.Close()
    End Sub

    Private Shared Function OpenSupplier() As frmSupplier
        Dim frm As New frmSupplier
        frm.strMnuItem = "mnuSupplier"
        frm.Text = "Supplier Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub SuppliersAreAddedFoundAndEdited()
        ' SQLite's INSERT OR IGNORE adds GJ only if that key is not already present, so GUJARAT is
        ' available to pick for the second supplier.
        BusServices.Db.Execute("INSERT OR IGNORE INTO SndHoState (STATE_ID, STATE_NAME, COM_ID, STATE_SHORT) VALUES ('GJ', 'GUJARAT', 'C01', 'GJ')")
        Ui.Login()
        Dim frm As frmSupplier = OpenSupplier()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        frm.txtACC_NAME.Text = "CIPLA LTD"
        frm.txtACC_SHORT.Text = "CIPLA"
        frm.txtACC_CITY.Text = "MUMBAI"
        Ui.Pick(frm.icmbstate_id, "MAHARASHTRA")
        frm.txtGSTNo.Text = "27AAACC1450B1ZM"
        ' The GST type combo is set by value. R is shown as Register, which is checked after the
        ' reload.
        frm.CmbGSTType.SelectedValue = "R"
        frm.CmdSave.PerformClick()
        frm.CmdAdd.PerformClick()
        frm.txtACC_NAME.Text = "LOCAL PACKERS"
        frm.txtACC_SHORT.Text = "LPACK"
        Ui.Pick(frm.icmbstate_id, "GUJARAT")
        ' This supplier has GST type N and is saved with no GST number. An R supplier without one
        ' is refused, as shown in ASupplierNeedsAFreshNameAndItsGstNumber.
        frm.CmbGSTType.SelectedValue = "N"
        frm.CmdSave.PerformClick()
        Assert.Contains("Supplier saved with code SUP0001", Ui.Messages)
        Dim dtr As DataRow = Rows("SELECT * FROM SndAccounts WHERE ACC_ID = 'SUP0001'")(0)
        Assert.Equal("CIPLA LTD", dtr("ACC_NAME"))
        ' Suppliers are rows of SndAccounts with ACC_TYPE C.
        Assert.Equal("C", dtr("ACC_TYPE"))
        Assert.Equal("MH", dtr("STATE_ID"))
        Assert.Equal("R", dtr("GST_TYPE"))
        dtr = Rows("SELECT * FROM SndAccounts WHERE ACC_NAME = 'LOCAL PACKERS'")(0)
        Assert.Equal("N", dtr("GST_TYPE"))
        Assert.Equal("GJ", dtr("STATE_ID"))

        ' Find lists both; pick the first, edit it.
        frm.CmdFind.PerformClick()
        ' The grid holds the header plus both suppliers, with the name in column 1.
        Assert.Equal(3, frm.flxSupplierList.Rows)
        Assert.Equal("CIPLA LTD", frm.flxSupplierList.get_TextMatrix(1, 1))
        ' The click sets MouseRow and MouseCol, and the double click that follows reads them to
        ' pick the supplier.
        ClickCell(frm.flxSupplierList, 1, 1)
        DoubleClick(frm.flxSupplierList)
        Assert.Equal("SUP0001", frm.txtACC_ID.Text)
        Assert.Equal("Register", frm.CmbGSTType.Text)
        frm.CmdEdit.PerformClick()
        frm.txtContactPerson.Text = "A. Mehta"
        frm.txtACC_CITY.Text = "THANE"
        frm.CmdSave.PerformClick()
        dtr = Rows("SELECT * FROM SndAccounts WHERE ACC_ID = 'SUP0001'")(0)
        Assert.Equal("A. Mehta", dtr("PERSON"))
        Assert.Equal("THANE", dtr("CITY"))

        frm.CmdFind.PerformClick()
        ' Column 7 shows the second supplier's state by name. Delete stays off after the Add and
        ' Edit made in this form.
        Assert.Equal("GUJARAT", frm.flxSupplierList.get_TextMatrix(2, 7))
        Assert.False(frm.CmdDelete.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ASortedSupplierListOpensTheSupplierPicked()
        Ui.Login()
        ' Two suppliers are written straight to the table with ACC_TYPE C, so they appear in the
        ' list without going through Add.
        Ui.Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_SHORT, ACC_TYPE) VALUES " & _
            "('SUPA', 'C01', 'HDOF', 'SUPA', 'ALPHA PHARMA', 'ALPHA', 'C'), ('SUPZ', 'C01', 'HDOF', 'SUPZ', 'ZETA LABS', 'ZETA', 'C')")
        Dim frm As frmSupplier = OpenSupplier()
        frm.CmdFind.PerformClick()
        ' Before any sort, SUPA is listed first.
        Assert.Equal("ALPHA PHARMA", frm.flxSupplierList.get_TextMatrix(1, 1))
        ' The name header double-clicked twice sorts the list by name, descending.
        For i As Integer = 1 To 2
            ' Row 0 is the header, so a double click there sorts instead of opening a supplier.
            ' The first double click sorts ascending and the second descending.
            ClickCell(frm.flxSupplierList, 0, 1)
            DoubleClick(frm.flxSupplierList)
        Next
        Assert.Equal("ZETA LABS", frm.flxSupplierList.get_TextMatrix(1, 1))
        ' After the descending sort, row 1 holds SUPZ. Opening it must load SUPZ, not SUPA, which
        ' sat in that row before the sort.
        ClickCell(frm.flxSupplierList, 1, 1)
        DoubleClick(frm.flxSupplierList)
        Assert.Equal("SUPZ", frm.txtACC_ID.Text)
        Assert.Equal("ZETA LABS", frm.txtACC_NAME.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ASupplierPickedFromTheListIsDeleted()
        Ui.Login()
        Ui.Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_SHORT, ACC_TYPE) VALUES " & _
            "('SUPA', 'C01', 'HDOF', 'SUPA', 'ALPHA PHARMA', 'ALPHA', 'C'), ('SUPZ', 'C01', 'HDOF', 'SUPZ', 'ZETA LABS', 'ZETA', 'C')")
        Dim frm As frmSupplier = OpenSupplier()
        frm.CmdFind.PerformClick()
        ' In the list's initial order row 2 is SUPZ. Loading it enables Delete.
        ClickCell(frm.flxSupplierList, 2, 1)
        DoubleClick(frm.flxSupplierList)
        Assert.Equal("SUPZ", frm.txtACC_ID.Text)
        Assert.True(frm.CmdDelete.Enabled)
        Ui.Answer("Yes")
        frm.CmdDelete.PerformClick()
        ' Pump lets any work queued by the delete run before the table is checked.
        Ui.Pump()
        Assert.Equal(0, Rows("SELECT * FROM SndAccounts WHERE ACC_ID = 'SUPZ'").Count)
        Assert.Equal(1, Rows("SELECT * FROM SndAccounts WHERE ACC_ID = 'SUPA'").Count)
        ' Only SUPZ is removed, and Delete is disabled again afterwards.
        Assert.False(frm.CmdDelete.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ASupplierNeedsAFreshNameAndItsGstNumber()
        Ui.Login()
        Dim intBefore As Integer = Rows("SELECT * FROM SndAccounts").Count
        Dim frm As frmSupplier = OpenSupplier()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        frm.txtACC_NAME.Text = "CIPLA LTD"
        frm.txtACC_SHORT.Text = "CIPLA"
        Ui.Pick(frm.icmbstate_id, "MAHARASHTRA")
        frm.CmbGSTType.SelectedValue = "R"
        frm.CmdSave.PerformClick()
        ' A registered (R) supplier without a GST number is refused.
        Assert.Contains("ENTER GST NO. ", Ui.Messages)
        frm.txtGSTNo.Text = "27AAACC1450B1ZM"
        frm.CmdSave.PerformClick()
        frm.CmdAdd.PerformClick()
        ' This name differs from the saved one only in case and is refused. The new name that
        ' follows, with the saved short name, is refused for the short name instead.
        frm.txtACC_NAME.Text = "Cipla Ltd"
        frm.CmdSave.PerformClick()
        Assert.Contains("Entered Supplier Name already exists.", Ui.Messages)
        frm.txtACC_NAME.Text = "CIPLA HEALTH"
        frm.txtACC_SHORT.Text = "CIPLA"
        frm.CmdSave.PerformClick()
        Assert.Contains("Entered Supplier Short A/c Name already exists.", Ui.Messages)
        ' Only the first supplier was written.
        Assert.Equal(intBefore + 1, Rows("SELECT * FROM SndAccounts").Count)
        frm.Close()
    End Sub

    Private Shared Function OpenSalesTax() As frmSalesTaxMaster
        Dim frm As New frmSalesTaxMaster
        frm.strMnuItem = "mnuSalesTaxForm"
        frm.Text = "Sales Tax Form Master"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub SalesTaxFormsAreAddedFoundAndEdited()
        Ui.Login()
        Dim frm As frmSalesTaxMaster = OpenSalesTax()
        Ui.Answer("Yes")
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbBillingBase, "LOCAL")
        frm.txttax_form_name.Text = "VAT 5%"
        frm.txttax_rate.Text = "5"
        frm.CmdSave.PerformClick()
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbBillingBase, "OUTSIDE STATE")
        frm.txttax_form_name.Text = "CST AGAINST C FORM"
        frm.txttax_rate.Text = "2"
        frm.chkFormReq.Checked = True
        ' With RdbOther checked, TaxOnMaster is stored as N. The first form, left at the default,
        ' stores Y.
        frm.RdbOther.Checked = True
        frm.ChkTaxOnMRP.Checked = True
        frm.CmdSave.PerformClick()
        ' The second form saved gets TF002, so codes run in save order from TF001.
        Assert.Contains("Tax form saved with code TF002", Ui.Messages)
        Dim dtr As DataRow = Rows("SELECT * FROM SndTaxForm WHERE TAX_FORM_ID = 'TF002'")(0)
        Assert.Equal("CST AGAINST C FORM", dtr("TAX_FORM_NAME"))
        Assert.Equal("HDOF", dtr("LOC_ID"))
        ' OUTSIDE STATE is stored as TAX_BASE O, and the checked form-required box is stored as Y.
        Assert.Equal("O", dtr("TAX_BASE"))
        Assert.Equal(2.0, CDbl(dtr("TAX_RATE")))
        Assert.Equal("Y", dtr("TAX_FORM_REQD"))
        Assert.Equal("N", dtr("TaxOnMaster"))
        Assert.Equal("Y", dtr("TaxOnMRP"))
        Assert.Equal("Y", Rows("SELECT TaxOnMaster FROM SndTaxForm WHERE TAX_FORM_ID = 'TF001'")(0)(0))

        ' Find needs a location; then list the location's forms, load one, edit it.
        frm.CmdFind.PerformClick()
        ' Find refuses to run with no location selected, and none is selected after the save.
        Assert.Contains("Location Name Not Selected.", Ui.Messages)
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.CmdFind.PerformClick()
        ' The grid holds the header plus the two forms of the head office, and the list tab is
        ' brought to the front.
        Assert.Equal(3, frm.flxSalesTax.Rows)
        Assert.Same(frm.ssTabList, frm.tabSalesTax.SelectedTab)
        ' Row 1 is TF002. Loading it restores the radio button and the MRP box.
        frm.flxSalesTax.Row = 1
        DoubleClick(frm.flxSalesTax)
        Assert.Equal("TF002", frm.txttax_form_id.Text)
        Assert.True(frm.RdbOther.Checked)
        Assert.True(frm.ChkTaxOnMRP.Checked)
        frm.CmdEdit.PerformClick()
        ' The location and billing base are picked again before the edited save.
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        Ui.Pick(frm.cmbBillingBase, "OUTSIDE STATE")
        frm.txttax_rate.Text = "14.5"
        frm.CmdSave.PerformClick()
        Assert.Equal(14.5, CDbl(Rows("SELECT TAX_RATE FROM SndTaxForm WHERE TAX_FORM_ID = 'TF002'")(0)(0)))

        ' A tax form needs its name and rate.
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbLocation, "HEAD OFFICE")
        frm.txttax_form_name.Text = "NO RATE"
        frm.CmdSave.PerformClick()
        ' A name with no rate is refused. The table then holds only the two forms, so it starts
        ' empty in a new database.
        Assert.Contains("Enter Tax Rate", Ui.Messages)
        Assert.Equal(2, Rows("SELECT * FROM SndTaxForm").Count)
        frm.Close()
    End Sub

End Class

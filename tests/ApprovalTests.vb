' Drives the approval screens end to end. Each test seeds rows with SQL, then opens a form through
' a helper that sets its menu item, document type and location. It clicks View, marks grid rows,
' clicks Approve or Reject, and reads the tables back to check statuses, approval numbers and
' approvers. FrmOrderApproval handles sales orders, RGA requests and credit/debit note requests,
' chosen by the type string set before Show. FrmApproval follows the level-by-level path laid down
' in SndApprovalMatrix. The Collection attribute places these tests in one xUnit collection, so
' they do not run in parallel with the others in it.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Approvals: sales order, RGA and CN/DN approval, document approval by levels, the approval matrix and the pending approvals note.</summary>
<Collection("UI")>
Public Class ApprovalTests

    ''' <summary>
    ''' Runs once before each test, because xUnit creates a new instance of the class for every
    ''' Fact.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Two customers; an order of the first waiting for credit limit approval, one of the second for overdue approval.</summary>
    Private Shared Sub SeedOrders()
        ' APC01 has a credit limit of 1000 against an order of 1500, an excess of 500. APC02 has
        ' no SndCustLimit row, and its order of 700 is held with approval type 'O' instead of 'C'.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('APC01', 'C01', 'HDOF', 'L01', 'APC01', 'APPROVAL CHEMISTS', 'D', 'Y'), ('APC02', 'C01', 'HDOF', 'L01', 'APC02', 'BETA MEDICALS', 'D', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_LIMIT) VALUES ('APC01', 'L01', 'HDOF', 'C01', 1000)")
        BusServices.Db.Execute("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, YEAR_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, COMP_DOC_NO, DOC_NO, DOC_DATE, ACC_ID, SO_VALUE, SO_STATUS) VALUES " & _
            "('C01L01HDOF26SOIN000901', 'C01', 'L01', 'HDOF', '2026', 'INV', 'SOIN', 'SI', 901, 'SOIN/HDOF/000901', '2026-04-02', 'APC01', 1500, 'P'), " & _
            "('C01L01HDOF26SOIN000902', 'C01', 'L01', 'HDOF', '2026', 'INV', 'SOIN', 'SI', 902, 'SOIN/HDOF/000902', '2026-04-02', 'APC02', 700, 'P')")
        ' Each hold shares COMP_DOC_ID with its order row and starts at STATUS 'P'; the tests
        ' check that status moving to 'A' or 'R'.
        BusServices.Db.Execute("INSERT INTO SndStopSupplyApproval (COMP_DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, APPROVAL_TYPE, MESSAGE, ORDER_VALUE, STATUS, USER_ID, LOG_DATE) VALUES " & _
            "('C01L01HDOF26SOIN000901', 'C01', 'HDOF', 'L01', 'APC01', 'C', 'Credit limit 1000.00, outstanding 0.00, order 1500.00', 1500, 'P', 'ADM', '2026-04-02'), " & _
            "('C01L01HDOF26SOIN000902', 'C01', 'HDOF', 'L01', 'APC02', 'O', 'Overdue invoices', 700, 'P', 'ADM', '2026-04-02')")
    End Sub

    ''' <summary>
    ''' The type string decides which documents the form lists: SOIN, RGAN or CNDN here. Validated
    ''' is raised by hand after picking the location, because WinForms raises it only when focus
    ''' leaves the control, not when a value is chosen in code.
    ''' </summary>
    Private Shared Function OpenOrderApproval(ByVal strDocType As String, ByVal strMnu As String, ByVal strCaption As String) As FrmOrderApproval
        Dim frm As New FrmOrderApproval
        frm.mstrDocType = strDocType
        frm.strMnuItem = strMnu
        frm.Text = strCaption
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        Raise(frm.CmbLocation, "OnValidated", EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>Marks a grid row as a user does: a double-click on it.</summary>
    Private Shared Sub Mark(ByVal frm As FrmOrderApproval, ByVal intRow As Integer)
        ' Row is set before the event is raised so the handler sees the intended row as current.
        frm.FlxOrderApp.Row = intRow
        Raise(frm.FlxOrderApp, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Starts at 1 to skip header row 0 and returns the first row whose cell in intCol matches
    ''' exactly. A missing value throws, so a test fails at the lookup rather than at a later assert
    ''' on a wrong row.
    ''' </summary>
    Private Shared Function RowOf(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intCol As Integer, ByVal strText As String) As Integer
        For i As Integer = 1 To flx.Rows - 1
            If flx.get_TextMatrix(i, intCol) = strText Then Return i
        Next
        Throw New ArgumentException(strText & " is not in the grid")
    End Function

    <Fact>
    Public Sub SalesOrderApprovalApprovesTheMarkedOrder()
        Ui.Login()
        SeedOrders()
        Dim frm As FrmOrderApproval = OpenOrderApproval("SOIN", "MnuOrderApp", "Approval (Sales Order)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        ' Three rows: the header plus the two seeded pending orders.
        Assert.Equal(3, frm.FlxOrderApp.Rows)
        ' Column 5 holds the document number the user sees, which every lookup in these tests goes
        ' by.
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "SOIN/HDOF/000901")
        Assert.Equal("APPROVAL CHEMISTS", frm.FlxOrderApp.get_TextMatrix(intRow, 4))
        Assert.Equal("Credit Limit", frm.FlxOrderApp.get_TextMatrix(intRow, 7))
        ' Column 18 shows the excess over the limit: order 1500 minus limit 1000 gives 500.
        Assert.Equal(500.0, Val(frm.FlxOrderApp.get_TextMatrix(intRow, 18)))
        Mark(frm, intRow)
        ' Column 13 takes the approval remark. It is filled before approving because the rejection
        ' test shows that an approval with no remark is refused.
        frm.FlxOrderApp.set_TextMatrix(intRow, 13, "Limit raised for April")
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' Approving writes the document number into APPROVAL_NO and the excess of 500 into
        ' CREDIT_LIMIT_INC.
        Dim dr As DataRow = Rows("SELECT STATUS, APPROVAL_NO, APPROVED_BY, REMARKS, CREDIT_LIMIT_INC FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)
        Assert.Equal("A", dr("STATUS"))
        Assert.Equal("SOIN/HDOF/000901", dr("APPROVAL_NO"))
        Assert.Equal("ADMIN", dr("APPROVED_BY"))
        Assert.Equal("Limit raised for April", dr("REMARKS"))
        Assert.Equal(500.0, CDbl(dr("CREDIT_LIMIT_INC")))
        ' Only the marked row changes; APC02's hold is still pending.
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        Assert.Contains("Order(s) Approved Successfully.", Ui.Messages)
        frm.Close()
    End Sub

    ''' <summary>The total credit limit shown is the limit with its increase: 1000 + 500.</summary>
    <Fact>
    Public Sub SalesOrderApprovalShowsTheLimitWithItsIncrease()
        Ui.Login()
        SeedOrders()
        Dim frm As FrmOrderApproval = OpenOrderApproval("SOIN", "MnuOrderApp", "Approval (Sales Order)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(1500.0, Val(frm.FlxOrderApp.get_TextMatrix(RowOf(frm.FlxOrderApp, 5, "SOIN/HDOF/000901"), 19)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SalesOrderApprovalNeedsRemarksAndCanReject()
        Ui.Login()
        SeedOrders()
        Dim frm As FrmOrderApproval = OpenOrderApproval("SOIN", "MnuOrderApp", "Approval (Sales Order)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "SOIN/HDOF/000902")
        Mark(frm, intRow)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' The refusal names the row index after two spaces, so intRow is appended to match. The
        ' approval stops before any write, which is why the hold is still 'P'.
        Assert.Contains("Incomplete Details in Row  " & intRow, Ui.Messages)
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        ' Reject acts on the row still marked from the refused approval and goes through without a
        ' remark, leaving the unmarked 901 pending.
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Equal("R", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)("STATUS"))
        frm.Close()
    End Sub

    ''' <summary>An RGA request of two lines at the head office, pending approval.</summary>
    Private Shared Sub SeedRgaRequest()
        ' The request has STATUS 'Y' and APPROVAL_STATUS 'N'. Its two lines are 4 x 40 = 160 and 2
        ' x 40 = 80, which add up to the header's RGA_FRC_VALUE of 240.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('APR01', 'C01', 'HDOF', 'L01', 'APR01', 'RETURN PHARMACY', 'D', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndRGA (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, RGA_FRC_VALUE, REMARKS, STATUS, APPROVAL_STATUS) VALUES " & _
            "('HDOFRQN-L01-000077', 'C01', 'L01', 'HDOF', 'RGAN', 'OA', 77, 'RQN/000077', '2026-04-03', 'APR01', 240, 'Damaged in transit', 'Y', 'N')")
        BusServices.Db.Execute("INSERT INTO SndRGADetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, OLD_INV_NO, INV_QTY, QTY, PRICE, MRP, PROD_VALUE, REASON_ID) VALUES " & _
            "('HDOFRQN-L01-000077', 1, 'XP001', 'XB01', '55', 10, 4, 40, 60, 160, 'R000005'), ('HDOFRQN-L01-000077', 2, 'XP002', 'XB02', '55', 5, 2, 40, 60, 80, 'R000005')")
    End Sub

    <Fact>
    Public Sub RgaApprovalShowsTheLinesAndApprovesTheRequest()
        Ui.Login()
        SeedRgaRequest()
        Dim frm As FrmOrderApproval = OpenOrderApproval("RGAN", "mnuRgaApproval", "Approval(Sales Return)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        ' Row and Col are set so the Details button acts on this request; the button is visible
        ' for RGAN.
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "RQN/000077")
        frm.FlxOrderApp.Row = intRow
        frm.FlxOrderApp.Col = 4
        Assert.True(frm.cmdDetails.Visible)
        frm.cmdDetails.PerformClick()
        Ui.Pump()
        ' Details lists the two lines under a header row. Column 5 is the batch and column 9 the
        ' quantity of the first line.
        Assert.Equal(3, frm.FlxDetails.Rows)
        Assert.Equal("XB01", frm.FlxDetails.get_TextMatrix(1, 5))
        Assert.Equal("4", frm.FlxDetails.get_TextMatrix(1, 9))
        Mark(frm, intRow)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' Approval sets APPROVAL_STATUS to 'Y' on the SndRGA row itself and copies its USER_DOC_NO
        ' into APPROVAL_NO.
        Dim dr As DataRow = Rows("SELECT APPROVAL_STATUS, APPROVAL_NO, APPROVED_BY FROM SndRGA WHERE DOC_ID = 'HDOFRQN-L01-000077'")(0)
        Assert.Equal("Y", dr("APPROVAL_STATUS"))
        Assert.Equal("RQN/000077", dr("APPROVAL_NO"))
        Assert.Equal("ADMIN", dr("APPROVED_BY"))
        Assert.Contains("RGA(s) Approved Successfully.", Ui.Messages)
        frm.Close()
    End Sub

    ''' <summary>A credit note request (CNRQ) of 350 and a debit note request (DNRQ) of 90 for one customer.</summary>
    Private Shared Sub SeedCnDnRequests()
        ' Both requests carry STATUS 'A'. The USER_DOC_NO values '5' and '6' are what the grid
        ' shows in column 5.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('APN01', 'C01', 'HDOF', 'L01', 'APN01', 'NOTE DRUG HOUSE', 'D', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, REMARKS, STATUS) VALUES " & _
            "('HDOF/CNRQ/000005', 'C01', 'HDOF', 'L01', 'CNRQ', 'CA', 5, '5', '2026-04-03', 'APN01', 350, 'Rate difference', 'A'), " & _
            "('HDOF/DNRQ/000006', 'C01', 'HDOF', 'L01', 'DNRQ', 'DA', 6, '6', '2026-04-03', 'APN01', 90, 'Freight', 'A')")
    End Sub

    <Fact>
    Public Sub CnDnApprovalPostsTheCreditNoteAndRejectsTheOther()
        Ui.Login()
        SeedCnDnRequests()
        Dim frm As FrmOrderApproval = OpenOrderApproval("CNDN", "mnuCNDNApproval", "Approval(Credit/Debit Note)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(3, frm.FlxOrderApp.Rows)
        ' '5' is the credit note request's USER_DOC_NO; column 15 shows its amount with two
        ' decimals.
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "5")
        Assert.Equal("350.00", frm.FlxOrderApp.get_TextMatrix(intRow, 15))
        Mark(frm, intRow)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' Approving posts a new note document that SndDocRequestApproval links to the request
        ' through NOTE_DOC_ID. The note has type CRNT, the same amount of 350, and the request id
        ' as ORDER_NO.
        Dim dr As DataRow = Rows("SELECT DOC_TYPE, DOC_AMT, ACC_ID, ORDER_NO FROM SndDocument WHERE DOC_ID = (SELECT NOTE_DOC_ID FROM SndDocRequestApproval WHERE DOC_ID = 'HDOF/CNRQ/000005')")(0)
        Assert.Equal("CRNT", dr("DOC_TYPE"))
        Assert.Equal(350.0, CDbl(dr("DOC_AMT")))
        Assert.Equal("HDOF/CNRQ/000005", dr("ORDER_NO"))
        ' The approval state is kept in SndCNDNApprovalData, separate from the request row.
        Assert.Equal("Y", Rows("SELECT APPROVAL_STATUS FROM SndCNDNApprovalData WHERE DOC_ID = 'HDOF/CNRQ/000005'")(0)(0))

        ' After approval the grid holds the header and the one remaining debit note request, so
        ' row 1 is HDOF/DNRQ/000006.
        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.FlxOrderApp.Rows)
        Mark(frm, 1)
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Equal("R", Rows("SELECT APPROVAL_STATUS FROM SndCNDNApprovalData WHERE DOC_ID = 'HDOF/DNRQ/000006'")(0)(0))
        ' A rejected request posts no DBNT note.
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'DBNT' AND ORDER_NO = 'HDOF/DNRQ/000006'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderApprovalWithNothingMarkedSaysSo()
        Ui.Login()
        SeedOrders()
        Dim frm As FrmOrderApproval = OpenOrderApproval("SOIN", "MnuOrderApp", "Approval (Sales Order)")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        ' No row is marked, so approval stops with the message and both seeded holds remain 'P'.
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select Atleast One Row For Order Approval.", Ui.Messages)
        Assert.Equal(2, Rows("SELECT * FROM SndStopSupplyApproval WHERE STATUS = 'P' AND ACC_ID IN ('APC01', 'APC02')").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ApprovalMatrixSavesTheLevelsAndNeedsALocation()
        Ui.Login()
        Dim frm As New FrmApprovalMatrix
        frm.strMnuItem = "mnuApprovalMatrix"
        frm.Show()
        Ui.Pump()
        frm.cmbLOB.SelectedValue = "L01"
        frm.cmbDocType.SelectedValue = "O"
        frm.cmbDocSubType.SelectedValue = "2"
        ' View with no location chosen is refused. Once PNDP is chosen, each Add Level click
        ' appends the selected user as the next level, so DEP becomes level 1 and ADM level 2, the
        ' order that ORDER BY LEVEL_ID returns.
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains("Select Location", Ui.Messages)
        frm.cmbLocation.SelectedValue = "PNDP"
        frm.cmdView.PerformClick()
        Ui.Pump()
        frm.cmbUser.SelectedValue = "DEP"
        frm.cmdAddLevel.PerformClick()
        frm.cmbUser.SelectedValue = "ADM"
        frm.cmdAddLevel.PerformClick()
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Dim rws As DataRowCollection = Rows("SELECT LEVEL_ID, USER_ID FROM SndApprovalMatrix WHERE LOC_ID = 'PNDP' AND DOC_TYPE = 'O' AND DOC_SUB_TYPE = '2' ORDER BY LEVEL_ID")
        Assert.Equal(2, rws.Count)
        Assert.Equal("DEP", rws(0)("USER_ID"))
        Assert.Equal("ADM", rws(1)("USER_ID"))
        ' The matrix grid shows one row per saved level.
        Assert.Equal(2, frm.dgMatrix.Rows.Count)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Document type and sub type pick the matrix entries. Their Validated events are raised by
    ''' hand because setting SelectedValue in code does not fire them. View then fills dgDetails.
    ''' </summary>
    Private Shared Function OpenDocApproval(ByVal strDocType As String, ByVal strSubType As String) As FrmApproval
        Dim frm As New FrmApproval
        frm.strMnuItem = "mnuDocApproval"
        frm.Show()
        Ui.Pump()
        frm.cmbLOB.SelectedValue = "L01"
        frm.cmbDocType.SelectedValue = strDocType
        frm.cmbDocSubType.SelectedValue = strSubType
        Raise(frm.cmbDocSubType, "OnValidated", EventArgs.Empty)
        frm.cmbLocation.SelectedValue = "HDOF"
        Raise(frm.cmbLocation, "OnValidated", EventArgs.Empty)
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' The &amp; "" turns a Nothing or DBNull cell into an empty string before CStr. A miss throws,
    ''' with the collected messages, to show why the document was not listed.
    ''' </summary>
    Private Shared Function GridRow(ByVal frm As FrmApproval, ByVal strDocId As String) As DataGridViewRow
        For Each r As DataGridViewRow In frm.dgDetails.Rows
            If CStr(r.Cells("DOC_ID").Value & "") = strDocId Then Return r
        Next
        Throw New ArgumentException(strDocId & " is not in the grid; messages: " & String.Join(" | ", Ui.Messages))
    End Function

    <Fact>
    Public Sub DocumentApprovalGoesThroughTheLevels()
        Ui.Login()
        SeedOrders()
        ' Two levels for type 'O', sub type '2', at HDOF: ADM at level 1 and BOSS at level 2,
        ' given in the table's column order.
        BusServices.Db.Execute("INSERT INTO SndApprovalMatrix VALUES ('C01', 'L01', 'HDOF', 'O', '2', 1, 'ADM'), ('C01', 'L01', 'HDOF', 'O', '2', 2, 'BOSS')")
        Dim frm As FrmApproval = OpenDocApproval("O", "2")
        Dim r As DataGridViewRow = GridRow(frm, "C01L01HDOF26SOIN000901")
        Assert.Equal("ADMIN", r.Cells("APPROVED_BY").Value)
        r.Cells("YN").Value = "Y"
        ' YN is ticked without an approval number or remark, so the approval is refused and
        ' nothing is logged.
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Enter Details", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndApprovalLog").Count)
        r = GridRow(frm, "C01L01HDOF26SOIN000901")
        r.Cells("YN").Value = "Y"
        r.Cells("APPROVAL_NO").Value = "HO/17"
        r.Cells("REMARKS").Value = "Regular buyer"
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' Level 1's approval is logged with LEVEL_ID 1 and the typed approval number.
        Dim dr As DataRow = Rows("SELECT LEVEL_ID, STATUS, APPROVAL_NO, APPROVED_BY FROM SndApprovalLog WHERE DOC_ID = 'C01L01HDOF26SOIN000901'")(0)
        Assert.Equal(1L, CLng(dr("LEVEL_ID")))
        Assert.Equal("HO/17", dr("APPROVAL_NO"))
        ' Level 2 is still to approve: the order stays pending, and level 1 no longer lists it.
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)("STATUS"))
        Assert.Equal(0, frm.dgDetails.Rows.Cast(Of DataGridViewRow).Count(Function(x) CStr(x.Cells("DOC_ID").Value & "") = "C01L01HDOF26SOIN000901"))
        frm.Close()

        ' The last level's approval approves the order itself.
        BusServices.Db.Execute("UPDATE SndApprovalMatrix SET USER_ID = 'ADM' WHERE LEVEL_ID = 2")
        BusServices.Db.Execute("UPDATE SndApprovalMatrix SET USER_ID = 'DEP' WHERE LEVEL_ID = 1")
        ' With the users swapped, ADM is now the final level and the reopened form lists the order
        ' again; LEVEL1 shows who approved level 1.
        frm = OpenDocApproval("O", "2")
        r = GridRow(frm, "C01L01HDOF26SOIN000901")
        Assert.Equal("ADMIN", r.Cells("LEVEL1").Value)
        r.Cells("YN").Value = "Y"
        r.Cells("APPROVAL_NO").Value = "HO/18"
        r.Cells("REMARKS").Value = "Cleared"
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        ' The final level's approval writes its number into the hold and sets STATUS to 'A'.
        dr = Rows("SELECT STATUS, APPROVAL_NO, REMARKS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)
        Assert.Equal("A", dr("STATUS"))
        Assert.Equal("HO/18", dr("APPROVAL_NO"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DocumentApprovalRejectsAnRgaRequest()
        Ui.Login()
        SeedRgaRequest()
        ' A single level for type 'R' whose sub type is the reason id carried by the seeded RGA
        ' lines.
        BusServices.Db.Execute("INSERT INTO SndApprovalMatrix VALUES ('C01', 'L01', 'HDOF', 'R', 'R000005', 1, 'ADM')")
        Dim frm As FrmApproval = OpenDocApproval("R", "R000005")
        Dim r As DataGridViewRow = GridRow(frm, "HDOFRQN-L01-000077")
        r.Cells("YN").Value = "Y"
        r.Cells("APPROVAL_NO").Value = "HO/R1"
        r.Cells("REMARKS").Value = "Not damaged in transit"
        ' Rejecting writes APPROVAL_STATUS 'R' and copies the approval number and remarks onto the
        ' SndRGA row, the remarks into APPROVAL_REMARKS.
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Dim dr As DataRow = Rows("SELECT APPROVAL_STATUS, APPROVAL_NO, APPROVAL_REMARKS FROM SndRGA WHERE DOC_ID = 'HDOFRQN-L01-000077'")(0)
        Assert.Equal("R", dr("APPROVAL_STATUS"))
        Assert.Equal("HO/R1", dr("APPROVAL_NO"))
        Assert.Equal("Not damaged in transit", dr("APPROVAL_REMARKS"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PendingApprovalsListsTheRgaRequests()
        Ui.Login()
        SeedRgaRequest()
        ' The note is built when the form loads, with no View click. Each pending RGA shows its
        ' location name, a category in brackets and its user document number.
        Dim frm As New FrmPendingApprovals
        frm.Show()
        Ui.Pump()
        Assert.Contains("RGAs are Pending for Approval", frm.RichTextBox1.Text)
        Assert.Contains("HEAD OFFICE -: (Non Saleable) - RQN/000077", frm.RichTextBox1.Text)
        frm.Close()
    End Sub

End Class

Imports System.Reflection
Imports CALDEMEX

''' <summary>Approvals (issue 24): sales order, RGA and CN/DN approval, document approval by levels, the approval matrix and the pending approvals note.</summary>
<Collection("UI")>
Public Class ApprovalTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal objArgs As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {objArgs.GetType()}, Nothing).Invoke(ctl, New Object() {objArgs})
    End Sub

    ''' <summary>Two customers; an order of the first waiting for credit limit approval, one of the second for overdue approval.</summary>
    Private Shared Sub SeedOrders()
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('APC01', 'C01', 'HDOF', 'L01', 'APC01', 'APPROVAL CHEMISTS', 'D', 'Y'), ('APC02', 'C01', 'HDOF', 'L01', 'APC02', 'BETA MEDICALS', 'D', 'Y')")
        BusServices.Db.Execute("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_LIMIT) VALUES ('APC01', 'L01', 'HDOF', 'C01', 1000)")
        BusServices.Db.Execute("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, YEAR_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, COMP_DOC_NO, DOC_NO, DOC_DATE, ACC_ID, SO_VALUE, SO_STATUS) VALUES " & _
            "('C01L01HDOF26SOIN000901', 'C01', 'L01', 'HDOF', '2026', 'INV', 'SOIN', 'SI', 901, 'SOIN/HDOF/000901', '2026-04-02', 'APC01', 1500, 'P'), " & _
            "('C01L01HDOF26SOIN000902', 'C01', 'L01', 'HDOF', '2026', 'INV', 'SOIN', 'SI', 902, 'SOIN/HDOF/000902', '2026-04-02', 'APC02', 700, 'P')")
        BusServices.Db.Execute("INSERT INTO SndStopSupplyApproval (COMP_DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, APPROVAL_TYPE, MESSAGE, ORDER_VALUE, STATUS, USER_ID, LOG_DATE) VALUES " & _
            "('C01L01HDOF26SOIN000901', 'C01', 'HDOF', 'L01', 'APC01', 'C', 'Credit limit 1000.00, outstanding 0.00, order 1500.00', 1500, 'P', 'ADM', '2026-04-02'), " & _
            "('C01L01HDOF26SOIN000902', 'C01', 'HDOF', 'L01', 'APC02', 'O', 'Overdue invoices', 700, 'P', 'ADM', '2026-04-02')")
    End Sub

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
        frm.FlxOrderApp.Row = intRow
        Raise(frm.FlxOrderApp, "OnDoubleClick", EventArgs.Empty)
    End Sub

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
        Assert.Equal(3, frm.FlxOrderApp.Rows)
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "SOIN/HDOF/000901")
        Assert.Equal("APPROVAL CHEMISTS", frm.FlxOrderApp.get_TextMatrix(intRow, 4))
        Assert.Equal("Credit Limit", frm.FlxOrderApp.get_TextMatrix(intRow, 7))
        Assert.Equal(500.0, Val(frm.FlxOrderApp.get_TextMatrix(intRow, 18)))
        Mark(frm, intRow)
        frm.FlxOrderApp.set_TextMatrix(intRow, 13, "Limit raised for April")
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Dim dr As DataRow = Rows("SELECT STATUS, APPROVAL_NO, APPROVED_BY, REMARKS, CREDIT_LIMIT_INC FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)
        Assert.Equal("A", dr("STATUS"))
        Assert.Equal("SOIN/HDOF/000901", dr("APPROVAL_NO"))
        Assert.Equal("ADMIN", dr("APPROVED_BY"))
        Assert.Equal("Limit raised for April", dr("REMARKS"))
        Assert.Equal(500.0, CDbl(dr("CREDIT_LIMIT_INC")))
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        Assert.Contains("Order(s) Approved Successfully.", Ui.Messages)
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
        Assert.Contains("Incomplete Details in Row  " & intRow, Ui.Messages)
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Equal("R", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000902'")(0)("STATUS"))
        Assert.Equal("P", Rows("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = 'C01L01HDOF26SOIN000901'")(0)("STATUS"))
        frm.Close()
    End Sub

    ''' <summary>An RGA request of two lines at the head office, pending approval.</summary>
    Private Shared Sub SeedRgaRequest()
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
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "RQN/000077")
        frm.FlxOrderApp.Row = intRow
        frm.FlxOrderApp.Col = 4
        Assert.True(frm.cmdDetails.Visible)
        frm.cmdDetails.PerformClick()
        Ui.Pump()
        Assert.Equal(3, frm.FlxDetails.Rows)
        Assert.Equal("XB01", frm.FlxDetails.get_TextMatrix(1, 5))
        Assert.Equal("4", frm.FlxDetails.get_TextMatrix(1, 9))
        Mark(frm, intRow)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Dim dr As DataRow = Rows("SELECT APPROVAL_STATUS, APPROVAL_NO, APPROVED_BY FROM SndRGA WHERE DOC_ID = 'HDOFRQN-L01-000077'")(0)
        Assert.Equal("Y", dr("APPROVAL_STATUS"))
        Assert.Equal("RQN/000077", dr("APPROVAL_NO"))
        Assert.Equal("ADMIN", dr("APPROVED_BY"))
        Assert.Contains("RGA(s) Approved Successfully.", Ui.Messages)
        frm.Close()
    End Sub

    ''' <summary>A credit note request (CNRQ) of 350 and a debit note request (DNRQ) of 90 for one customer.</summary>
    Private Shared Sub SeedCnDnRequests()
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
        Dim intRow As Integer = RowOf(frm.FlxOrderApp, 5, "5")
        Assert.Equal("350.00", frm.FlxOrderApp.get_TextMatrix(intRow, 15))
        Mark(frm, intRow)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Dim dr As DataRow = Rows("SELECT DOC_TYPE, DOC_AMT, ACC_ID, ORDER_NO FROM SndDocument WHERE DOC_ID = (SELECT NOTE_DOC_ID FROM SndDocRequestApproval WHERE DOC_ID = 'HDOF/CNRQ/000005')")(0)
        Assert.Equal("CRNT", dr("DOC_TYPE"))
        Assert.Equal(350.0, CDbl(dr("DOC_AMT")))
        Assert.Equal("HDOF/CNRQ/000005", dr("ORDER_NO"))
        Assert.Equal("Y", Rows("SELECT APPROVAL_STATUS FROM SndCNDNApprovalData WHERE DOC_ID = 'HDOF/CNRQ/000005'")(0)(0))

        Ui.Pick(frm.CmbLocation, "HEAD OFFICE")
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.FlxOrderApp.Rows)
        Mark(frm, 1)
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Equal("R", Rows("SELECT APPROVAL_STATUS FROM SndCNDNApprovalData WHERE DOC_ID = 'HDOF/DNRQ/000006'")(0)(0))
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
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select Atleast One Row For Order Approval.", Ui.Messages)
        Assert.Equal(2, Rows("SELECT * FROM SndStopSupplyApproval WHERE STATUS = 'P' AND ACC_ID IN ('APC01', 'APC02')").Count)
        frm.Close()
    End Sub

End Class

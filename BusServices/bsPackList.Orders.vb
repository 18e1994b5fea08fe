''' <summary>
''' FrmPackList's pending-order side: customers (or receiving locations) with pending orders
''' (SndSalesOrder SO_STATUS P with lines not fully allocated in SndSOD), the order's lines against
''' the batches in stock, allocation into a pack list, the open pack lists and their reversal.
''' </summary>
Partial Public Class bsPackList

    ''' <summary>
    ''' TRANTYPE and StrTranSubType are the fallbacks CmdAllocate_Click uses when
    ''' objPackList.TRANSTYPE or SUBTRANSTYPE is Nothing. An empty string is not Nothing, so it does
    ''' not fall back.
    ''' </summary>
    Public TRANTYPE As String
    Public StrTranSubType As String
    Public gstrRate As String
    Public gstrLeastPrice As String
    ''' <summary>The cheque amount of the order OpenOrderDetails last opened.</summary>
    Public gdblChqAmt As Double

    ''' <summary>The pack-list document type of a transaction: PLST for transfers, PLCM for cash memos, else PLIN.</summary>
    Public Shared Function PklDocType(ByVal strTranType As String, ByVal strSubType As String) As String
        ' The transfer test comes first, so ("STN", "CM") gives PLST, ("SO", "CM") gives PLCM, and
        ' any other pair gives PLIN. FillCmbPklNo derives the same three codes from the order
        ' type.
        If strTranType = "STN" Then Return "PLST"
        If strSubType = "CM" Then Return "PLCM"
        Return "PLIN"
    End Function

    ''' <summary>
    ''' A party is either a customer account or another location. When no SndAccounts row matches,
    ''' the name comes from SndHoLocation (by LOC_ACC_ID, else LOC_ID), the code falls back to
    ''' ACC_ID and CUST_TYPE_ID defaults to 1. The trailing space lets "FROM" follow directly.
    ''' FillLocCodeName and FillCmbPklCustomer both use this text, so they return the same columns.
    ''' </summary>
    Private Const SQL_PARTY As String = "IFNULL(a.ACC_NAME, l.LOC_NAME) AS ACC_NAME, o.ACC_ID, IFNULL(a.ACC_CODE, o.ACC_ID) AS ACC_CODE, IFNULL(a.TAX_BASE, '') AS TAX_BASE, " & _
        "IFNULL(a.CUST_TYPE_ID, 1) AS CUST_TYPE_ID, IFNULL(a.LOB_ID, '') AS LOB_ID, 'C' AS CQ_DD "

    ''' <summary>Transporters of the location (Transporter_name, transporter_id).</summary>
    Public Function FillTransporter(ByVal strLocId As String) As DataSet
        Try
            ' Returns every transporter sorted by name; the query has no location condition.
            Return Db.GetDataSet("Transporter", "SELECT TRANSPORTER_NAME AS Transporter_name, TRANSPORTER_ID AS transporter_id FROM SndTransporter ORDER BY TRANSPORTER_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The parties with pending orders of the transaction (ACC_NAME, ACC_ID, ACC_CODE, TAX_BASE, CUST_TYPE_ID, LOB_ID, CQ_DD).</summary>
    Public Function FillLocCodeName(ByVal strCompId As String, ByVal strLocId As String, ByVal dtLogin As Object, ByVal strTranType As String, ByVal strDocType As String, ByVal strSubType As String, ByVal strExtra As String) As DataSet
        Try
            ' An order counts as pending when SO_STATUS is P and at least one line has QTY above
            ' its allocated quantity, with NULL read as 0. A line of 10 with nothing allocated
            ' qualifies, but one with 10 allocated does not. DISTINCT folds a party's several
            ' orders into one row, and ORDER BY 1 sorts by ACC_NAME.
            Return Db.GetDataSet("Party", "SELECT DISTINCT " & SQL_PARTY & "FROM SndSalesOrder o LEFT JOIN SndAccounts a ON a.ACC_ID = o.ACC_ID LEFT JOIN SndHoLocation l ON IFNULL(l.LOC_ACC_ID, l.LOC_ID) = o.ACC_ID " & _
                "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.TRAN_TYPE = ? AND o.DOC_TYPE = ? AND o.DOC_SUB_TYPE = ? AND o.SO_STATUS = 'P' " & _
                "AND EXISTS (SELECT 1 FROM SndSOD d WHERE d.COMP_DOC_ID = o.COMP_DOC_ID AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0)) ORDER BY 1", _
                strCompId, strLocId, strTranType, strDocType, strSubType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The party's pending orders (DOC_NO, DOC_DATE, DOCUMENTID, INST_ID).</summary>
    Public Function FillCmbOrderNo(ByVal strCompId As String, ByVal strLocId As String, ByVal strDate As String, ByVal strAccId As String, ByVal strTranType As String, ByVal strDocType As String, ByVal strSubType As String) As DataSet
        Try
            ' This uses the same pending test as FillLocCodeName, narrowed to one party. INST_ID
            ' is '' when the order has none.
            Return Db.GetDataSet("Orders", "SELECT o.DOC_NO, strftime('%d/%m/%Y', o.DOC_DATE) AS DOC_DATE, o.COMP_DOC_ID AS DOCUMENTID, IFNULL(o.INST_ID, '') AS INST_ID FROM SndSalesOrder o " & _
                "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.ACC_ID = ? AND o.TRAN_TYPE = ? AND o.DOC_TYPE = ? AND o.DOC_SUB_TYPE = ? AND o.SO_STATUS = 'P' " & _
                "AND EXISTS (SELECT 1 FROM SndSOD d WHERE d.COMP_DOC_ID = o.COMP_DOC_ID AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0)) ORDER BY o.COMP_DOC_ID", _
                strCompId, strLocId, strAccId, strTranType, strDocType, strSubType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Stock of a batch at the location less what open pack lists hold of it.</summary>
    Public Shared Function FreeStock(ByVal strLocId As String, ByVal strProdId As String, ByVal strBatchId As String, Optional ByVal strExceptPkl As String = "") As Double
        ' Stock is the sum of the batch's ledger quantities, or the batch's own QTY when it has no
        ' ledger rows. From that it takes the quantity plus free quantity held on open (STATUS P)
        ' pack lists other than strExceptPkl. For example, a ledger total of 120 with open lists
        ' holding 30 + 5 gives 85. The result can fall below 0.
        Dim obj As Object = Db.Scalar("SELECT IFNULL((SELECT SUM(S.QTY) FROM SndStockLedger S WHERE S.LOC_ID = B.LOC_ID AND S.PROD_ID = B.PROD_ID AND S.BATCH_ID = B.BATCH_ID), IFNULL(B.QTY, 0)) " & _
            "- IFNULL((SELECT SUM(d.QTY + d.FREE_QTY) FROM SndPackListDetail d JOIN SndPackList p ON p.PKL_ID = d.PKL_ID WHERE p.STATUS = 'P' AND p.LOC_ID = B.LOC_ID AND d.PROD_ID = B.PROD_ID AND d.BATCH_ID = B.BATCH_ID AND p.PKL_ID <> ?), 0) " & _
            "FROM SndBatch B WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND B.BATCH_ID = ?", strExceptPkl, strLocId, strProdId, strBatchId)
        ' A batch not on file gives 0, so an allocation against it always exceeds free stock.
        If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
        Return CDbl(obj)
    End Function

    ''' <summary>
    ''' Fills objPackList.FlxOrd (table Details) with the order's pending lines, one row a batch in
    ''' stock (earliest expiry first), the pending quantity allocated to the batches in that order;
    ''' a line with no stock gets one row without a batch. Rate: the order's rate, else the batch's
    ''' NRP (TRF for transfers). ErrorMessage is set when the order has nothing pending.
    ''' </summary>
    Public Sub OpenOrderDetails(ByVal objPackList As WsPackList.fnaPackList, ByVal strDocId As String, ByVal strDocDate As Object, ByVal strTranType As String, ByVal objLogin As fnaLoginData, ByVal strParamFile As String)
        Try
            Dim dt As DataTable = objPackList.FlxOrd.Tables(0)
            Dim objChq As Object = Db.Scalar("SELECT IFNULL(CHQ_AMT, 0) FROM SndSalesOrder WHERE COMP_DOC_ID = ?", strDocId)
            ' The value is stored on the instance, so it reflects the order this object opened
            ' last, or 0 when that order is not on file.
            gdblChqAmt = If(objChq Is Nothing OrElse IsDBNull(objChq), 0, CDbl(objChq))
            objPackList.ReasonCodeTag = ""
            objPackList.StrRateType = ""
            ' BillToAgency is true only for the flag Y; a missing order falls back to "N".
            objPackList.BillToAgency = (CStr(If(Db.Scalar("SELECT IFNULL(IS_BILLTOAGENCY, 'N') FROM SndSalesOrder WHERE COMP_DOC_ID = ?", strDocId), "N")) = "Y")
            Dim strState As String = CStr(If(Db.Scalar("SELECT IFNULL(STATE_ID, '') FROM SndAccounts WHERE ACC_ID = ?", objPackList.ACC_ID), ""))
            ' Batch rates are kept per state: the customer's state is used first, then the login
            ' location's state. A batch without a rate row for that state shows "0" in every rate
            ' column.
            If strState = "" Then strState = CStr(If(Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", objLogin.LocCode), ""))
            ' PENDING is QTY less the allocated quantity. The team comes from the line, else from
            ' the product. The inner join to SndHoProduct leaves out lines whose product is not on
            ' file.
            Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT d.SEQ_NO, d.PROD_ID, IFNULL(d.LOB_ID, p.LOB_ID) AS LOB_ID, IFNULL(l.LOB_NAME, '') AS LOB_NAME, p.PROD_CODE, p.PROD_NAME, IFNULL(p.UOM, '') AS UOM, " & _
                "d.QTY - IFNULL(d.ALLOCATED_QTY, 0) AS PENDING, IFNULL(d.FREE_QTY, 0) AS FREE_QTY, IFNULL(d.RATE, 0) AS RATE, IFNULL(d.DISCOUNT, 0) AS DISCOUNT, d.DELI_DATE " & _
                "FROM SndSOD d JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID LEFT JOIN SndHoLob l ON l.LOB_ID = IFNULL(d.LOB_ID, p.LOB_ID) " & _
                "WHERE d.COMP_DOC_ID = ? AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0) ORDER BY d.SEQ_NO", strDocId)
            ' FlxOrd is left as it is. Rows are only ever appended to it, never cleared, in this
            ' method.
            If dsLines.Tables(0).Rows.Count = 0 Then
                objPackList.ErrorMessage = "No Pending Quantity For The Order."
                Exit Sub
            End If
            For Each drLine As DataRow In dsLines.Tables(0).Rows
                Dim dblPending As Double = CDbl(drLine("PENDING"))
                ' Batches on hold are skipped. The earliest expiry comes first, ties go by batch
                ' id, and a batch with no expiry date sorts ahead of all others in SQLite's
                ' ascending order.
                Dim dsBatch As DataSet = Db.GetDataSet("Batch", "SELECT B.BATCH_ID, B.MFG_DATE, B.EXP_DATE, IFNULL(B.ISUCP, 'N') AS ISUCP, R.MRP, R.NRP, R.TRF, R.UED, R.RATE1, R.RATE2, R.RATE3, R.RATE4, R.RATE5, R.RATE6, R.RATE7, R.RATE8, R.RATE9 " & _
                    "FROM SndBatch B LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID AND R.STATE_ID = ? " & _
                    "WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND IFNULL(B.BATCH_HOLD, 'N') <> 'Y' ORDER BY B.EXP_DATE, B.BATCH_ID", strState, objLogin.LocCode, drLine("PROD_ID"))
                Dim dblTax As Double = bsBilling.ProductTaxRate(CStr(drLine("PROD_ID")), objPackList.StrTaxBase)
                Dim blnAny As Boolean = False
                Dim blnFirst As Boolean = True
                For Each drB As DataRow In dsBatch.Tables(0).Rows
                    ' Allocation is greedy in expiry order. Pending 50 against batches with 30, 40
                    ' and 10 free gives 30, 20 and 0. The third batch still gets a row with
                    ' AlocQty 0, so it can be changed on the grid.
                    Dim dblAvl As Double = FreeStock(objLogin.LocCode, CStr(drLine("PROD_ID")), CStr(drB("BATCH_ID")))
                    If dblAvl <= 0 Then Continue For
                    blnAny = True
                    Dim dblAlloc As Double = Math.Min(dblAvl, dblPending)
                    dblPending -= dblAlloc
                    Dim dr As DataRow = NewDetail(dt, strDocId, drLine, dblTax)
                    dr("BatchId") = drB("BATCH_ID")
                    dr("MfgDate") = If(IsDBNull(drB("MFG_DATE")), "", CDate(drB("MFG_DATE")).ToString("dd/MM/yyyy"))
                    dr("ExpDate") = If(IsDBNull(drB("EXP_DATE")), "", CDate(drB("EXP_DATE")).ToString("dd/MM/yyyy"))
                    dr("ExpDateNew") = dr("ExpDate")
                    dr("ISUCP") = drB("ISUCP")
                    For Each strCol As String In New String() {"MRP", "NRP", "TRF", "UED", "RATE1", "RATE2", "RATE3", "RATE4", "RATE5", "RATE6", "RATE7", "RATE8", "RATE9"}
                        dr(strCol) = If(IsDBNull(drB(strCol)), "0", CStr(drB(strCol)))
                    Next
                    Dim dblRate As Double = CDbl(drLine("RATE"))
                    ' The order line's rate wins. Only a rate of 0 falls back to the batch's TRF
                    ' for a transfer (STN) or its NRP otherwise, read through Val from the text
                    ' copied above.
                    If dblRate = 0 Then dblRate = Val(If(strTranType = "STN", dr("TRF"), dr("NRP")))
                    dr("Rate") = CStr(dblRate)
                    dr("AvlQty") = CStr(dblAvl)
                    dr("AlocQty") = CStr(dblAlloc)
                    ' The line's free quantity goes only on its first batch row that has stock, so
                    ' it is not repeated per batch.
                    dr("FreeQty") = If(blnFirst, CInt(drLine("FREE_QTY")), 0)
                    blnFirst = False
                    dt.Rows.Add(dr)
                Next
                ' When no batch has stock, one row without a BatchId is added. Its rate is the
                ' line's own rate, even if that is 0, because there is no batch to fall back to.
                If Not blnAny Then
                    Dim dr As DataRow = NewDetail(dt, strDocId, drLine, dblTax)
                    dr("Rate") = CStr(drLine("RATE"))
                    dr("AvlQty") = "0"
                    dr("AlocQty") = "0"
                    dt.Rows.Add(dr)
                End If
            Next
            ' Writes each product's allocated total onto all of its rows, so the grid opens with
            ' totals already filled in.
            TotalAllocated(dt)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The row is filled but not added; the caller adds it. OrdQty and OrdRefQty both hold the
    ''' pending quantity rather than the original order quantity, so the later checks measure
    ''' allocation against what was still pending. Every price column starts at "0" and every flag
    ''' at "N".
    ''' </summary>
    Private Shared Function NewDetail(ByVal dt As DataTable, ByVal strDocId As String, ByVal drLine As DataRow, ByVal dblTax As Double) As DataRow
        Dim dr As DataRow = dt.NewRow()
        dr("Com_Doc_ID") = strDocId
        dr("DocId") = strDocId
        dr("LobId") = drLine("LOB_ID").ToString
        dr("LobName") = drLine("LOB_NAME").ToString
        dr("ProdId") = drLine("PROD_ID")
        dr("ProdCode") = drLine("PROD_CODE").ToString
        dr("ProdName") = drLine("PROD_NAME").ToString
        dr("UOM") = drLine("UOM").ToString
        dr("DelDate") = If(IsDBNull(drLine("DELI_DATE")), "", CDate(drLine("DELI_DATE")).ToString("dd/MM/yyyy"))
        dr("OrdQty") = CDbl(drLine("PENDING"))
        dr("OrdRefQty") = CDbl(drLine("PENDING"))
        dr("DiscRate") = CStr(drLine("DISCOUNT"))
        dr("TaxRate") = CStr(dblTax)
        dr("Seq_Id") = CStr(drLine("SEQ_NO"))
        For Each strCol As String In New String() {"MRP", "Rate1", "Rate2", "Rate3", "Rate4", "Rate5", "Rate6", "Rate7", "Rate8", "Rate9", "NRP", "UED", "TRF", "GracePeriod", "DiscPrice", "InstSpPrice", "SchemeSpPrice", "UCP", "OctRate", "SP_DISC"}
            dr(strCol) = "0"
        Next
        dr("isNearExpiry") = "N" : dr("IfNearExpAll") = "N" : dr("IfSpPrice") = "N" : dr("ISTpg") = "N" : dr("ISUCP") = "N"
        Return dr
    End Function

    ''' <summary>Writes each product's allocated total into ToTAlocQty.</summary>
    Private Shared Sub TotalAllocated(ByVal dt As DataTable)
        ' The key is the order and product, so a product that appears on two lines of the same
        ' order is totalled together. For example, rows of 30 and 20 both get 50. A key not yet
        ' present reads as Nothing and starts from 0.
        Dim ht As New Hashtable
        For Each dr As DataRow In dt.Rows
            Dim strKey As String = dr("Com_Doc_ID").ToString & "|" & dr("ProdId").ToString
            ht(strKey) = Val(If(ht(strKey), 0)) + Val(dr("AlocQty").ToString)
        Next
        For Each dr As DataRow In dt.Rows
            ' CInt rounds the total to a whole number before it is stored.
            dr("ToTAlocQty") = CInt(Val(ht(dr("Com_Doc_ID").ToString & "|" & dr("ProdId").ToString)))
        Next
    End Sub

    ''' <summary>
    ''' Checks the grid's allocation (objPackList.FlxOrd, every row): a batch's allocation within its
    ''' free stock (AvlQty refreshed), a product's total within its ordered quantity; totals go to
    ''' ToTAlocQty. ErrorMessage says what is wrong.
    ''' </summary>
    Public Sub cmdRefresh_Click(ByVal objPackList As WsPackList.fnaPackList, ByVal objLogin As fnaLoginData, ByVal strParamFile As String)
        Try
            objPackList.ErrorMessage = ""
            Dim dt As DataTable = objPackList.FlxOrd.Tables(0)
            For Each dr As DataRow In dt.Rows
                ' Only rows with a batch get a fresh free-stock figure. A row without a batch
                ' keeps AvlQty 0, so any positive allocation on it fails the next check.
                If dr("BatchId").ToString <> "" Then dr("AvlQty") = CStr(FreeStock(objLogin.LocCode, dr("ProdId").ToString, dr("BatchId").ToString))
                ' The first failing row sets the message and stops. Nothing is thrown, so the
                ' caller has to read ErrorMessage.
                If Val(dr("AlocQty").ToString) < 0 Then
                    objPackList.ErrorMessage = "Allocated Qty Cannot Be Negative For Product " & dr("ProdName").ToString
                    Exit Sub
                End If
                If Val(dr("AlocQty").ToString) > Val(dr("AvlQty").ToString) Then
                    objPackList.ErrorMessage = "Cannot Allocate Qty More Than Available Qty For Product " & dr("ProdName").ToString & " Batch " & dr("BatchId").ToString
                    Exit Sub
                End If
            Next
            TotalAllocated(dt)
            For Each dr As DataRow In dt.Rows
                ' The check runs against OrdRefQty, the quantity pending when the order was
                ' opened. Allocating 30 + 25 on a product with 50 pending fails here even though
                ' each batch passed.
                If Val(dr("ToTAlocQty").ToString) > Val(dr("OrdRefQty").ToString) Then
                    objPackList.ErrorMessage = "Allocated Qty Exceeds Ordered Qty For Product " & dr("ProdName").ToString
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>True when the allocated rows (dsOrder table 0) hold a positive quantity within each product's order; totals go to ToTAlocQty.</summary>
    Public Function calcAllocatedQty(ByVal dsOrder As DataSet, ByVal objPackList As WsPackList.fnaPackList) As Boolean
        Try
            Dim dt As DataTable = dsOrder.Tables(0)
            ' This check does not look at free stock; CmdAllocate_Click checks it again before
            ' saving.
            TotalAllocated(dt)
            Dim dblTotal As Double = 0
            For Each dr As DataRow In dt.Rows
                If Val(dr("ToTAlocQty").ToString) > Val(dr("OrdRefQty").ToString) Then
                    objPackList.ErrorMessage = "Allocated Qty Exceeds Ordered Qty For Product " & dr("ProdName").ToString
                    Return False
                End If
                dblTotal += Val(dr("AlocQty").ToString)
            Next
            ' When every row is 0 the result is False with no message, while an excess returns
            ' False with one.
            Return dblTotal > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The free products the allocated lines earn under quantity schemes (SndHoScheme, type S000001:
    ''' FREE_VALUE free for every BASE_VALUE bought): FREEPRODID and FreeProdQty of each row. Rows of
    ''' products without a scheme keep FreeProdQty 0.
    ''' </summary>
    Public Sub FlxSchemeInvoice(ByVal dsOrder As DataSet, ByVal objPackList As WsPackList.fnaPackList, ByVal objLogin As fnaLoginData, ByVal strParamFile As String, ByVal strExtra As String)
        Try
            Dim dt As DataTable = dsOrder.Tables(0)
            ' Without a table named SndHoScheme, no scheme query runs and every row keeps its own
            ' product with 0 free.
            Dim blnTable As Boolean = CInt(Db.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = 'SndHoScheme'")) > 0
            For Each dr As DataRow In dt.Rows
                ' By default the free product is the row's own product.
                dr("FREEPRODID") = dr("ProdId")
                dr("FREEProdQty") = 0
                If Not blnTable OrElse Val(dr("AlocQty").ToString) <= 0 Then Continue For
                ' A scheme row applies when it names no customer or names this customer.
                ' BASE_VALUE above 0 is required, which keeps the division below from dividing by
                ' zero.
                Dim ds As DataSet = Db.GetDataSet("Scheme", "SELECT BASE_VALUE, FREE_VALUE FROM SndHoSchemeFlat WHERE PROD_ID = ? AND SCHEME_TYPE = 'S000001' AND IFNULL(ISACTIVE, 'Y') = 'Y' AND IFNULL(BASE_VALUE, 0) > 0 AND (IFNULL(ACC_ID, '') = '' OR ACC_ID = ?) LIMIT 1", dr("ProdId"), If(objPackList.ACC_ID, ""))
                If ds.Tables(0).Rows.Count = 0 Then Continue For
                ' Only whole multiples of BASE_VALUE earn free goods. AlocQty 25 with BASE_VALUE
                ' 10 and FREE_VALUE 1 gives Floor(2.5) × 1 = 2.
                dr("FREEProdQty") = CInt(Math.Floor(Val(dr("AlocQty").ToString) / CDbl(ds.Tables(0).Rows(0)("BASE_VALUE"))) * CDbl(ds.Tables(0).Rows(0)("FREE_VALUE")))
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Products of the quoted list ('P1','P2','') with their team, code, name and unit (table 0),
    ''' the teams (table 1, LOB_ID, LOB_NAME), local tax rates (table 2, PROD_ID, LTAX_RATE) and
    ''' central tax rates (table 3, PROD_ID, CST_RATE).
    ''' </summary>
    Public Function GetProductDetails(ByVal strLocId As String, ByVal strProdIds As String) As DataSet
        Try
            Dim lst As New List(Of String)
            ' Quotes are stripped, the text is split on commas and blanks are dropped, so
            ' "'P1','P2',''" yields P1 and P2.
            For Each s As String In Split(Replace(If(strProdIds, ""), "'", ""), ",")
                If Trim(s) <> "" Then lst.Add(Trim(s))
            Next
            ' Each id gets its own ? placeholder. With no ids, the list becomes a single empty
            ' literal so the IN clause stays valid SQL.
            Dim strIn As String = If(lst.Count = 0, "''", String.Join(", ", Enumerable.Repeat("?", lst.Count)))
            Dim objIds() As Object = lst.Cast(Of Object).ToArray()
            Dim ds As DataSet = Db.GetDataSet("Product", "SELECT PROD_ID, PROD_CODE, PROD_NAME, IFNULL(UOM, '') AS UOM, LOB_ID FROM SndHoProduct WHERE PROD_ID IN (" & strIn & ")", objIds)
            ' Every team is returned, whatever products were asked for.
            Db.Fill(ds, "Lob", "SELECT LOB_ID, LOB_NAME FROM SndHoLob")
            ' Each product's highest TAX_PER is taken. The CST table below runs the same query.
            Db.Fill(ds, "LTax", "SELECT PROD_ID, MAX(TAX_PER) AS LTAX_RATE FROM SndHoProductTax WHERE PROD_ID IN (" & strIn & ") GROUP BY PROD_ID", objIds)
            Db.Fill(ds, "CST", "SELECT PROD_ID, MAX(TAX_PER) AS CST_RATE FROM SndHoProductTax WHERE PROD_ID IN (" & strIn & ") GROUP BY PROD_ID", objIds)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Makes a pack list of the allocated rows (objPackList.FlxOrd rows with AlocQty above 0) and of
    ''' the free products allocated in the free-product dialog (dsFree, at rate 0): SndPackList (STATUS
    ''' P) and SndPackListDetail; the order lines' ALLOCATED_QTY grows, and an order with nothing left
    ''' pending is marked executed (E). DisplayMessage gives the pack list number, ErrorMessage a failure.
    ''' </summary>
    Public Sub CmdAllocate_Click(ByVal objPackList As WsPackList.fnaPackList, ByVal objLogin As fnaLoginData, ByVal strFilePath As String, ByVal dsFree As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String)
        Try
            objPackList.ErrorMessage = ""
            objPackList.DisplayMessage = ""
            ' If with two operands falls back only when objPackList's value is Nothing.
            Dim strTranType As String = If(objPackList.TRANSTYPE, TRANTYPE)
            Dim strSubType As String = If(objPackList.SUBTRANSTYPE, StrTranSubType)
            Dim dt As DataTable = objPackList.FlxOrd.Tables(0)
            Dim lstRows As New List(Of DataRow)
            ' Only rows with a positive allocation go into the pack list. Rows left at 0 stay on
            ' the grid and are not saved.
            For Each dr As DataRow In dt.Rows
                If Val(dr("AlocQty").ToString) > 0 Then lstRows.Add(dr)
            Next
            If lstRows.Count = 0 Then
                objPackList.ErrorMessage = "Cannot Allocate Zero Qty."
                Exit Sub
            End If
            For Each dr As DataRow In lstRows
                ' Free stock is checked again at save time, outside the transaction. A row without
                ' a batch finds no batch and gets 0, so it can never be allocated.
                If Val(dr("AlocQty").ToString) > FreeStock(objLogin.LocCode, dr("ProdId").ToString, dr("BatchId").ToString) Then
                    objPackList.ErrorMessage = "Cannot Allocate Qty More Than Available Qty For Product " & dr("ProdName").ToString
                    Exit Sub
                End If
            Next
            ' The header and the free-product lines use the first row's order id as SO_ID.
            Dim strSoId As String = lstRows(0)("Com_Doc_ID").ToString
            Dim dtDate As Date = bsBilling.LoginDate(objLogin.LogDate)
            Dim intNo As Integer
            Dim strPklId As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The next PKL_NO is counted per company and location, read inside the
                    ' transaction.
                    intNo = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(PKL_NO), 0) + 1 FROM SndPackList WHERE COM_ID = ? AND LOC_ID = ?", objLogin.CompCode, objLogin.LocCode))
                    ' The location and team are each padded or cut to four characters. Location
                    ' "L1", team "GEN" and number 7 give "L1  PKL-GEN 000007".
                    strPklId = Left(objLogin.LocCode & "    ", 4) & "PKL-" & Left(objLogin.LOB & "    ", 4) & Format(intNo, "000000")
                    Dim dblValue As Double = 0
                    Dim intLine As Integer = 0
                    For Each dr As DataRow In lstRows
                        intLine += 1
                        Dim dblQty As Double = Val(dr("AlocQty").ToString)
                        ' A row carries its free quantity only when the product's total allocation
                        ' reaches its pending quantity. Allocating 40 of 50 pending gives no free
                        ' goods; allocating all 50 keeps the row's FreeQty.
                        Dim dblFree As Double = If(Val(dr("ToTAlocQty").ToString) >= Val(dr("OrdRefQty").ToString), Val(dr("FreeQty").ToString), 0)
                        Dim dblRate As Double = Val(dr("Rate").ToString), dblDisc As Double = Val(dr("DiscRate").ToString)
                        ' Free goods are not valued. Quantity 10 at rate 25 with a 5% discount
                        ' gives 10 × 25 × 0.95 = 237.50.
                        Dim dblAmt As Double = Math.Round(dblQty * dblRate * (1 - dblDisc / 100), 2)
                        dblValue += dblAmt
                        ' The grid does not carry the order line's number: the product's line of the order is taken.
                        Dim intSeq As Integer = CInt(Val(dr("Seq_Id").ToString))
                        ' The search prefers a line that still has quantity pending, then the
                        ' lowest SEQ_NO. It gives 0 when the order has no line for the product.
                        If intSeq = 0 Then intSeq = CInt(If(Db.Scalar(cn, "SELECT SEQ_NO FROM SndSOD WHERE COMP_DOC_ID = ? AND PROD_ID = ? ORDER BY CASE WHEN QTY > IFNULL(ALLOCATED_QTY, 0) THEN 0 ELSE 1 END, SEQ_NO LIMIT 1", dr("Com_Doc_ID").ToString, dr("ProdId").ToString), 0))
                        Db.Execute(cn, "INSERT INTO SndPackListDetail (PKL_ID, LINE_NO, SO_ID, SEQ_NO, PROD_ID, LOB_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, AMOUNT) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strPklId, intLine, dr("Com_Doc_ID").ToString, intSeq, dr("ProdId").ToString, dr("LobId").ToString, dr("BatchId").ToString, dblQty, dblFree, dblRate, dblDisc, Val(dr("TaxRate").ToString), dblAmt)
                        ' Only the paid quantity raises ALLOCATED_QTY; free quantity does not
                        ' count against the order line.
                        Db.Execute(cn, "UPDATE SndSOD SET ALLOCATED_QTY = IFNULL(ALLOCATED_QTY, 0) + ? WHERE COMP_DOC_ID = ? AND SEQ_NO = ?", dblQty, dr("Com_Doc_ID").ToString, intSeq)
                    Next
                    If dsFree IsNot Nothing AndAlso dsFree.Tables.Count > 0 Then
                        For Each dr As DataRow In dsFree.Tables(0).Rows
                            If Val(dr("FreeQty").ToString) <= 0 Then Continue For
                            intLine += 1
                            ' Dialog lines are stored with quantity, rate and amount 0 and SEQ_NO
                            ' 0. They add nothing to PKL_VALUE or to any order line's allocation.
                            ' Rows with no positive FreeQty are skipped.
                            Db.Execute(cn, "INSERT INTO SndPackListDetail (PKL_ID, LINE_NO, SO_ID, SEQ_NO, PROD_ID, LOB_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, AMOUNT) VALUES (?, ?, ?, 0, ?, ?, ?, 0, ?, 0, 0, 0, 0)", _
                                strPklId, intLine, strSoId, dr("ProdID").ToString, dr("LOBID").ToString, dr("BatchID").ToString, Val(dr("FreeQty").ToString))
                        Next
                    End If
                    ' The header is written after its lines. PKL_VALUE is the sum of the rounded
                    ' line amounts, rounded again. A transporter id of Nothing is stored as "".
                    Db.Execute(cn, "INSERT INTO SndPackList (PKL_ID, COM_ID, LOB_ID, LOC_ID, PKL_NO, PKL_DATE, ACC_ID, SO_ID, TRAN_TYPE, PKL_DOC_TYPE, DOC_SUB_TYPE, STATUS, PKL_VALUE, TRANSPORTER_ID, USER_ID, LOG_DATE) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'P', ?, ?, ?, ?)", strPklId, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, intNo, dtDate, objPackList.ACC_ID, strSoId, strTranType, _
                        PklDocType(strTranType, strSubType), strSubType, Math.Round(dblValue, 2), If(objPackList.TranId, ""), objLogin.UserId, Now)
                    ' The order becomes E only when none of its lines is still pending after the
                    ' updates above, so a partial allocation leaves it at P.
                    Db.Execute(cn, "UPDATE SndSalesOrder SET SO_STATUS = 'E' WHERE COMP_DOC_ID = ? AND NOT EXISTS (SELECT 1 FROM SndSOD d WHERE d.COMP_DOC_ID = SndSalesOrder.COMP_DOC_ID AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0))", strSoId)
                    tx.Commit()
                End Using
            End Using
            ' These are set only after the commit, so a failure leaves StrPklID as it was. The
            ' message shows the number, not the full id.
            objPackList.StrPklID = strPklId
            objPackList.DisplayMessage = "Packlist No. " & intNo & " Generated"
        Catch ex As Exception
            ' Unlike the other methods, a failure here is reported through ErrorMessage rather
            ' than thrown.
            objPackList.ErrorMessage = ex.Message
        End Try
    End Sub

    ''' <summary>Parties with open pack lists of the pack-list type (ACC_NAME, ACC_ID, ACC_CODE, TAX_BASE, CUST_TYPE_ID).</summary>
    Public Function FillCmbPklCustomer(ByVal strCompId As String, ByVal strLocId As String, ByVal strTranType As String, ByVal strPklDocType As String, ByVal strSubType As String) As DataSet
        Try
            Return Db.GetDataSet("Party", "SELECT DISTINCT " & SQL_PARTY & "FROM SndPackList o LEFT JOIN SndAccounts a ON a.ACC_ID = o.ACC_ID LEFT JOIN SndHoLocation l ON IFNULL(l.LOC_ACC_ID, l.LOC_ID) = o.ACC_ID " & _
                "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.TRAN_TYPE = ? AND o.PKL_DOC_TYPE = ? AND o.STATUS = 'P' ORDER BY 1", strCompId, strLocId, strTranType, strPklDocType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The party's open pack lists of the order type SOIN / SOCM / SOST (DOC_NO, DOC_DATE, DOC_ID).</summary>
    Public Function FillCmbPklNo(ByVal strCompId As String, ByVal strLocId As String, ByVal strTranType As String, ByVal strAccId As String, ByVal strSoDocType As String, ByVal strSubType As String) As DataSet
        Try
            ' Mid takes characters 3 and 4 of the order type, so "SOCM" gives PLCM and "SOST"
            ' gives PLST. An order type of Nothing is read as "SOIN" and gives PLIN.
            Dim strPklType As String = "PL" & Mid(If(strSoDocType, "SOIN"), 3, 2)
            Return Db.GetDataSet("Packlist", "SELECT CAST(PKL_NO AS TEXT) AS DOC_NO, strftime('%d/%m/%Y', PKL_DATE) AS DOC_DATE, PKL_ID AS DOC_ID FROM SndPackList " & _
                "WHERE COM_ID = ? AND LOC_ID = ? AND TRAN_TYPE = ? AND ACC_ID = ? AND PKL_DOC_TYPE = ? AND STATUS = 'P' ORDER BY PKL_NO", strCompId, strLocId, strTranType, strAccId, strPklType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>A pack list's lines with product and batch details.</summary>
    Public Function OpenPacklist(ByVal strPklId As String, ByVal strExtra As String) As DataSet
        Try
            ' SEQ_ID here is the pack-list line number, not the order line. The batch is found
            ' through the header's location, and the LEFT JOIN keeps lines whose batch is not on
            ' file.
            Return Db.GetDataSet("Packlist", "SELECT d.LINE_NO AS SEQ_ID, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.BATCH_ID, b.EXP_DATE, d.QTY, d.FREE_QTY, d.RATE AS Rate, d.DISC_PER AS DISC_RATE, " & _
                "d.LOB_ID, IFNULL(b.ISUCP, 'N') AS ISUCP, IFNULL(p.PACKS_PER_CARTON, 0) AS PACKS_PER_CARTON, IFNULL(p.CARTON_PER_SHIPPER, 0) AS CARTON_PER_SHIPPER, d.TAX_PER, d.AMOUNT " & _
                "FROM SndPackListDetail d JOIN SndPackList h ON h.PKL_ID = d.PKL_ID JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID LEFT JOIN SndBatch b ON b.LOC_ID = h.LOC_ID AND b.PROD_ID = d.PROD_ID AND b.BATCH_ID = d.BATCH_ID " & _
                "WHERE d.PKL_ID = ? ORDER BY d.LINE_NO", strPklId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Reverses an open pack list: STATUS C, its quantities given back to the order lines, the order pending again.</summary>
    Public Function ReversePkList(ByVal strPklId As String, ByVal objPackList As WsPackList.fnaPackList, ByVal objLogin As WsPackList.fnaLoginData) As Boolean
        Try
            Dim objStatus As Object = Db.Scalar("SELECT STATUS FROM SndPackList WHERE PKL_ID = ?", strPklId)
            ' Only an open (P) pack list can be reversed; an id not on file gets the same message.
            ' The status is read before the transaction opens.
            If objStatus Is Nothing OrElse IsDBNull(objStatus) OrElse CStr(objStatus) <> "P" Then
                objPackList.ErrorMessage = "Packlist is already processed."
                Return False
            End If
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' For each line of the orders on this pack list, the pack list's quantity for
                    ' that order and SEQ_NO is subtracted, with MAX keeping the result at 0 or
                    ' above. For example, 50 allocated less 30 on the list leaves 20. Free
                    ' quantity was never added, so none is subtracted.
                    Db.Execute(cn, "UPDATE SndSOD SET ALLOCATED_QTY = MAX(0, IFNULL(ALLOCATED_QTY, 0) - IFNULL((SELECT SUM(d.QTY) FROM SndPackListDetail d WHERE d.PKL_ID = ? AND d.SO_ID = SndSOD.COMP_DOC_ID AND d.SEQ_NO = SndSOD.SEQ_NO), 0)) " & _
                        "WHERE COMP_DOC_ID IN (SELECT SO_ID FROM SndPackListDetail WHERE PKL_ID = ?)", strPklId, strPklId)
                    ' Every order on the list goes back to P, whatever other pack lists still hold
                    ' of it.
                    Db.Execute(cn, "UPDATE SndSalesOrder SET SO_STATUS = 'P' WHERE COMP_DOC_ID IN (SELECT SO_ID FROM SndPackListDetail WHERE PKL_ID = ?)", strPklId)
                    ' STATUS C keeps the rows on file. FreeStock counts only P lists, so the
                    ' batches' stock is free again.
                    Db.Execute(cn, "UPDATE SndPackList SET STATUS = 'C', USER_ID = ?, LOG_DATE = ? WHERE PKL_ID = ?", objLogin.UserId, Now, strPklId)
                    tx.Commit()
                End Using
            End Using
            Return True
        Catch ex As Exception
            ' Failures are reported through ErrorMessage with a False result rather than thrown.
            objPackList.ErrorMessage = ex.Message
            Return False
        End Try
    End Function

End Class

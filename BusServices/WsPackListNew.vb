' Serves the new pack-list form from the SQLite store. It lists parties with pending orders or
' open pack lists, expands an order into per-batch rows with tax, scheme and margin tables, runs
' credit-limit checks and approval requests, and hands allocation, invoicing and reversal to
' bsPackList. Most entry points read their inputs from the first row of the first table of a
' DataSet through Param, so a missing column or an empty table becomes "" instead of an error. The
' form's sub type goes through OrderSubType for sales-order queries and PklSubType for pack-list
' queries, so IN finds SI orders and PI pack lists. CmdViewPkl_Click and CmdInvoice_Click accept
' only a pack list in STATUS P, the same filter FillPendingPacklist uses, and every instance
' method rewraps failures as an ApplicationException carrying only the message.
Namespace WsPackListNew

    ''' <summary>
    ''' frmPacklistNew: pending sales orders (SndSalesOrder DOC_TYPE SOIN, SndSOD) of a pack-list kind
    ''' (sub type IN takes the SI orders, the others GS, G1, GN, 01, 02, NT their own), their lines
    ''' against the batches in stock, the stop-supply checks (credit limit, approvals), allocation
    ''' into a pack list (SndPackList TRAN_TYPE ININ, PKL_DOC_TYPE PLIN, DOC_SUB_TYPE PI for
    ''' invoices, else the sub type) and the invoice (SndDocument IN) or stock transfer (ST, sub
    ''' types G…) it becomes. Allocation, posting and reversal are FrmPackList's (bsPackList).
    ''' </summary>
    Partial Public Class WsPackListNew

        ''' <summary>Left over from the web-service proxy; the work runs in process.</summary>
        Public Timeout As Integer = 100000

        ''' <summary>The sales-order sub type of a pack-list sub type (IN packs the SI orders).</summary>
        Public Shared Function OrderSubType(ByVal strSubType As String) As String
            ' Example: IN gives SI, GS stays GS, and Nothing becomes "", so the SQL parameter is
            ' never null.
            If strSubType = "IN" Then Return "SI"
            Return If(strSubType, "")
        End Function

        ''' <summary>The pack list's DOC_SUB_TYPE of a pack-list sub type (PI for IN).</summary>
        Public Shared Function PklSubType(ByVal strSubType As String) As String
            ' Pack lists store PI where orders store SI. Both pack-list queries rely on this
            ' mapping to find IN pack lists.
            If strSubType = "IN" Then Return "PI"
            Return If(strSubType, "")
        End Function

        ''' <summary>
        ''' Shared column list for the two party queries. The caller appends a FROM clause that must
        ''' use the aliases o, a and l. When ACC_ID has no SndAccounts row, the code falls back to
        ''' ACC_ID itself, to the name of the location matched through LOC_ACC_ID or LOC_ID, to
        ''' CUST_TYPE_ID 1, and to an empty tax base and team.
        ''' </summary>
        Private Const SQL_PARTY As String = "SELECT DISTINCT o.ACC_ID, IFNULL(a.ACC_CODE, o.ACC_ID) AS ACC_CODE, IFNULL(a.ACC_NAME, l.LOC_NAME) AS ACC_NAME, " & _
            "IFNULL(a.CUST_TYPE_ID, 1) AS CUST_TYPE_ID, IFNULL(a.TAX_BASE, '') AS TAX_BASE, IFNULL(a.LOB_ID, '') AS LOB_ID "

        ''' <summary>
        ''' A missing column, no rows or DBNull all give "", so a caller cannot tell an absent
        ''' parameter from an empty one. Other values are converted with CStr.
        ''' </summary>
        Private Shared Function Param(ByVal ds As DataSet, ByVal strCol As String) As String
            Dim dt As DataTable = ds.Tables(0)
            If Not dt.Columns.Contains(strCol) OrElse dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(strCol)) Then Return ""
            Return CStr(dt.Rows(0)(strCol))
        End Function

        ''' <summary>Transporter (Transporter_NAME, Transporter_ID) and LOB (the team, ACCROSS_LOB Y when its product rights span teams).</summary>
        Public Function frmPacklistNew_Load(ByVal dsParam As DataSet) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Transporter", "SELECT TRANSPORTER_ID AS Transporter_ID, TRANSPORTER_NAME AS Transporter_NAME FROM SndTransporter ORDER BY TRANSPORTER_NAME")
                ' ACCROSS_LOB is the maximum flag over the team's product-rights rows at the
                ' location. Since 'Y' sorts after 'N', a single Y row makes it Y, and no rows
                ' gives N.
                Db.Fill(ds, "LOB", "SELECT LOB_ID, LOB_NAME, IFNULL((SELECT MAX(r.ACCROSS_LOB) FROM SndHoProductRights r WHERE r.LOB_ID = SndHoLob.LOB_ID AND r.LOC_ID = ?), 'N') AS ACCROSS_LOB FROM SndHoLob WHERE LOB_ID = ?", _
                    Param(dsParam, "LOC_ID"), Param(dsParam, "LOB_ID"))
                ' An unknown team still yields one LOB row with an empty name and N, so the
                ' returned LOB table is never empty.
                If ds.Tables("LOB").Rows.Count = 0 Then ds.Tables("LOB").Rows.Add(Param(dsParam, "LOB_ID"), "", "N")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table PendingAccOrder: the parties with pending orders of the kind (ACC_ID, ACC_CODE, ACC_NAME, CUST_TYPE_ID, TAX_BASE, LOB_ID).</summary>
        Public Function FillPendingOrdAccounts(ByVal dsParam As DataSet) As DataSet
            Try
                ' A party qualifies only if a pending SOIN order of the mapped sub type still has
                ' a line with QTY above ALLOCATED_QTY, with null counting as 0. For example, QTY
                ' 10 with ALLOCATED_QTY 10 is finished, while 10 with null is pending. DISTINCT
                ' collapses a party that has several such orders.
                Return Db.GetDataSet("PendingAccOrder", SQL_PARTY & "FROM SndSalesOrder o LEFT JOIN SndAccounts a ON a.ACC_ID = o.ACC_ID LEFT JOIN SndHoLocation l ON IFNULL(l.LOC_ACC_ID, l.LOC_ID) = o.ACC_ID " & _
                    "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.DOC_TYPE = 'SOIN' AND o.DOC_SUB_TYPE = ? AND o.SO_STATUS = 'P' " & _
                    "AND EXISTS (SELECT 1 FROM SndSOD d WHERE d.COMP_DOC_ID = o.COMP_DOC_ID AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0))", _
                    Param(dsParam, "COM_ID"), Param(dsParam, "LOC_ID"), OrderSubType(Param(dsParam, "DOC_SUB_TYPE")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table OrderNo: the party's pending orders (DOC_NO_DATE "no - dd/MM/yyyy", DOCUMENTID).</summary>
        Public Function FillPendingOrders(ByVal dsParam As DataSet) As DataSet
            Try
                ' DOC_NO_DATE joins the order number, " - " and the date as day/month/year. It
                ' uses the same pending-line filter as FillPendingOrdAccounts, so every party
                ' listed there has at least one order here.
                Return Db.GetDataSet("OrderNo", "SELECT o.DOC_NO || ' - ' || strftime('%d/%m/%Y', o.DOC_DATE) AS DOC_NO_DATE, o.COMP_DOC_ID AS DOCUMENTID FROM SndSalesOrder o " & _
                    "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.ACC_ID = ? AND o.DOC_TYPE = 'SOIN' AND o.DOC_SUB_TYPE = ? AND o.SO_STATUS = 'P' " & _
                    "AND EXISTS (SELECT 1 FROM SndSOD d WHERE d.COMP_DOC_ID = o.COMP_DOC_ID AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0)) ORDER BY o.COMP_DOC_ID", _
                    Param(dsParam, "COM_ID"), Param(dsParam, "LOC_ID"), Param(dsParam, "ACC_ID"), OrderSubType(Param(dsParam, "DOC_SUB_TYPE")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table PendingAccPkl: the parties with open pack lists of the kind.</summary>
        Public Function FillPendingPklAccounts(ByVal dsParam As DataSet) As DataSet
            Try
                ' An open pack list is one with TRAN_TYPE ININ and STATUS P. The sub type goes
                ' through PklSubType, so IN finds the PI lists.
                Return Db.GetDataSet("PendingAccPkl", SQL_PARTY & "FROM SndPackList o LEFT JOIN SndAccounts a ON a.ACC_ID = o.ACC_ID LEFT JOIN SndHoLocation l ON IFNULL(l.LOC_ACC_ID, l.LOC_ID) = o.ACC_ID " & _
                    "WHERE o.COM_ID = ? AND o.LOC_ID = ? AND o.TRAN_TYPE = 'ININ' AND o.DOC_SUB_TYPE = ? AND o.STATUS = 'P'", _
                    Param(dsParam, "COM_ID"), Param(dsParam, "LOC_ID"), PklSubType(Param(dsParam, "DOC_SUB_TYPE")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table PklNo: the party's open pack lists of the kind (DOC_NO, DOC_ID).</summary>
        Public Function FillPendingPacklist(ByVal dsParam As DataSet) As DataSet
            Try
                ' DOC_NO is the text form of PKL_NO, but ORDER BY names the raw PKL_NO column, so
                ' numeric values sort 9 before 10.
                Return Db.GetDataSet("PklNo", "SELECT CAST(PKL_NO AS TEXT) AS DOC_NO, PKL_ID AS DOC_ID FROM SndPackList " & _
                    "WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ? AND TRAN_TYPE = 'ININ' AND DOC_SUB_TYPE = ? AND STATUS = 'P' ORDER BY PKL_NO", _
                    Param(dsParam, "COM_ID"), Param(dsParam, "LOC_ID"), Param(dsParam, "ACC_ID"), PklSubType(Param(dsParam, "DOC_SUB_TYPE")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The order (ViewOrder: DOC_ID, DOC_SUB_TYPE, REASON_ID): table Order, one row a pending
        ''' order line and batch with free stock (earliest expiry first; a line without stock gets
        ''' one row without a batch, a batch without a rate one with RATE null), allocation left to
        ''' the form; SalesOrder (IF_SP_PRICE, CHQ_AMT), ACCOUNTS (the customer's transporter,
        ''' trade discount, margins), Scheme and SpPrice (the products' schemes, when a scheme
        ''' master exists), MTMargin and OrderTax.
        ''' Rate: the order line's, else the batch's NRP (TRF for transfers, sub types G…).
        ''' </summary>
        Public Function cmdViewOrder_Click(ByVal dsParam As DataSet) As DataSet
            Try
                Dim strDocId As String = Param(dsParam, "DOC_ID")
                Dim strSub As String = Param(dsParam, "DOC_SUB_TYPE")
                Dim strReason As String = Param(dsParam, "REASON_ID")
                ' Any G in the sub type (GS, G1, GN) marks a transfer, which prices batches at TRF
                ' instead of NRP.
                Dim blnTransfer As Boolean = strSub.Contains("G")
                ' IF_SP_PRICE is the literal N, and SpPrice is added empty further down, so this
                ' method supplies no special prices.
                Dim dsOut As DataSet = Db.GetDataSet("SalesOrder", "SELECT COMP_DOC_ID, ACC_ID, LOC_ID, COM_ID, IFNULL(INST_ID, '') AS INST_ID, 'N' AS IF_SP_PRICE, IFNULL(CHQ_AMT, 0) AS CHQ_AMT FROM SndSalesOrder WHERE COMP_DOC_ID = ?", strDocId)
                ' An unknown DOC_ID stops here, and the message reaches the form wrapped in the
                ' outer ApplicationException.
                If dsOut.Tables("SalesOrder").Rows.Count = 0 Then Throw New ApplicationException("Order not found.")
                Dim drSo As DataRow = dsOut.Tables("SalesOrder").Rows(0)
                Dim strAcc As String = CStr(drSo("ACC_ID")), strLoc As String = CStr(drSo("LOC_ID"))
                ' The state that drives tax and batch rates comes from the customer's STATE_ID,
                ' then from LOC_STATE of a location whose id equals the party, then from the
                ' selling location's state. If(..., "") covers a missing row at each step.
                Dim strState As String = CStr(If(Db.Scalar("SELECT IFNULL(STATE_ID, '') FROM SndAccounts WHERE ACC_ID = ?", strAcc), ""))
                If strState = "" Then strState = CStr(If(Db.Scalar("SELECT IFNULL(LOC_STATE, '') FROM SndHoLocation WHERE LOC_ID = ?", strAcc), ""))
                If strState = "" Then strState = CStr(If(Db.Scalar("SELECT IFNULL(LOC_STATE, '') FROM SndHoLocation WHERE LOC_ID = ?", strLoc), ""))

                ' The transporter comes from the customer's credit-limit row for the account's own
                ' LOB, and is an empty name when that row is absent. An ACC_ID with no SndAccounts
                ' row returns no ACCOUNTS rows at all.
                Db.Fill(dsOut, "ACCOUNTS", "SELECT IFNULL(t.TRANSPORTER_NAME, '') AS TRANSPORTER_NAME, IFNULL(a.TRADE_DISC, 0) AS TRADE_DISC, IFNULL(a.STCK_MARGIN, 0) AS STCK_MARGIN, IFNULL(a.MT_MARGIN, 0) AS MT_MARGIN " & _
                    "FROM SndAccounts a LEFT JOIN SndCustLimit c ON c.ACC_ID = a.ACC_ID AND c.LOB_ID = a.LOB_ID LEFT JOIN SndTransporter t ON t.TRANSPORTER_ID = c.TRANSPORTER_ID WHERE a.ACC_ID = ?", strAcc)
                Db.Fill(dsOut, "MTMargin", "SELECT PROD_ID, IFNULL(MT_MARGIN, 0) AS MT_MARGIN, IFNULL(STCK_MARGIN, 0) AS STCK_MARGIN FROM SndCustMTMargin WHERE ACC_ID = ?", strAcc)

                ' PENDING is what remains to allocate: QTY 12 with ALLOCATED_QTY 5 gives 7, and
                ' fully allocated lines are dropped. A null order rate becomes 0, which the rate
                ' choice below treats as having no rate of its own. The inner join drops lines
                ' whose product is absent from SndHoProduct.
                Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT d.SEQ_NO, d.PROD_ID, IFNULL(d.LOB_ID, p.LOB_ID) AS LOB_ID, IFNULL(l.LOB_NAME, '') AS LOB_NAME, p.PROD_CODE, p.PROD_NAME, " & _
                    "d.QTY - IFNULL(d.ALLOCATED_QTY, 0) AS PENDING, IFNULL(d.FREE_QTY, 0) AS FREE_QTY, IFNULL(d.RATE, 0) AS RATE, IFNULL(d.DISCOUNT, 0) AS DISCOUNT " & _
                    "FROM SndSOD d JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID LEFT JOIN SndHoLob l ON l.LOB_ID = IFNULL(d.LOB_ID, p.LOB_ID) " & _
                    "WHERE d.COMP_DOC_ID = ? AND d.QTY > IFNULL(d.ALLOCATED_QTY, 0) ORDER BY d.SEQ_NO", strDocId)

                Dim dt As DataTable = NewOrderTable()
                Dim dtTax As New DataTable("OrderTax")
                dtTax.Columns.Add("PROD_ID", GetType(String)) : dtTax.Columns.Add("CGST", GetType(Double)) : dtTax.Columns.Add("SGST", GetType(Double)) : dtTax.Columns.Add("IGST", GetType(Double))
                ' This is compared with the party's state to split GST. The same state gives half
                ' CGST and half SGST; a different state gives it all as IGST.
                Dim strLocState As String = CStr(If(Db.Scalar("SELECT IFNULL(LOC_STATE, '') FROM SndHoLocation WHERE LOC_ID = ?", strLoc), ""))
                ' lstProd makes one tax row per product even when the order repeats a product on
                ' several lines. It later feeds SchemeTable.
                Dim lstProd As New List(Of String)
                For Each drLine As DataRow In dsLines.Tables(0).Rows
                    Dim strProd As String = CStr(drLine("PROD_ID"))
                    If Not lstProd.Contains(strProd) Then
                        lstProd.Add(strProd)
                        Dim dblTax As Double = bsBilling.ProductTaxRate(strProd, "")
                        ' Example: an 18 per cent rate within the state gives CGST 9, SGST 9 and
                        ' IGST 0. Across states it gives 0, 0 and 18.
                        If strState = strLocState Then dtTax.Rows.Add(strProd, dblTax / 2, dblTax / 2, 0) Else dtTax.Rows.Add(strProd, 0, 0, dblTax)
                    End If
                    ' Batches with BATCH_HOLD Y are skipped. The rate join is LEFT, so a batch
                    ' with no rate for the party's state still appears with null MRP, NRP and TRF.
                    ' Ordering by EXP_DATE and then BATCH_ID offers the earliest expiry first.
                    Dim dsBatch As DataSet = Db.GetDataSet("Batch", "SELECT B.BATCH_ID, B.MFG_DATE, B.EXP_DATE, IFNULL(B.ISUCP, 'N') AS ISUCP, R.MRP, R.NRP, R.TRF, R.UED, R.RATE1 " & _
                        "FROM SndBatch B LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID AND R.STATE_ID = ? " & _
                        "WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND IFNULL(B.BATCH_HOLD, 'N') <> 'Y' ORDER BY B.EXP_DATE, B.BATCH_ID", strState, strLoc, strProd)
                    Dim blnAny As Boolean = False
                    For Each drB As DataRow In dsBatch.Tables(0).Rows
                        ' Free stock is looked up per line and batch and is not reduced here. Two
                        ' lines of the same product can therefore both be offered the full free
                        ' stock of one batch.
                        Dim dblAvl As Double = bsPackList.FreeStock(strLoc, strProd, CStr(drB("BATCH_ID")))
                        If dblAvl <= 0 Then Continue For
                        blnAny = True
                        Dim dr As DataRow = NewOrderRow(dt, drSo, drLine, strReason)
                        dr("BATCH_ID") = drB("BATCH_ID")
                        dr("MFG_DATE") = drB("MFG_DATE")
                        dr("EXP_DATE") = drB("EXP_DATE")
                        dr("ISUCP") = drB("ISUCP")
                        dr("AVL_QTY") = dblAvl
                        ' A missing MRP, UED or NRP becomes 0 in MRP, UED and PTR, while RATE is
                        ' handled separately below.
                        dr("MRP") = If(IsDBNull(drB("MRP")), 0, drB("MRP"))
                        dr("UED") = If(IsDBNull(drB("UED")), 0, drB("UED"))
                        dr("PTR") = If(IsDBNull(drB("NRP")), 0, drB("NRP"))
                        ' A positive order-line rate wins; otherwise the rate is NRP, or TRF for a
                        ' transfer. Example: line RATE 0, NRP 50 and TRF 40 give 50 on a sale and
                        ' 40 on a transfer, while line RATE 55 gives 55 either way.
                        Dim objRate As Object = If(blnTransfer, drB("TRF"), drB("NRP"))
                        If CDbl(drLine("RATE")) > 0 Then objRate = drLine("RATE")
                        ' In a single-line If, the statement after the colon is also conditional,
                        ' so RATE and CUST_RATE are set together or both left null. RATE and
                        ' CUST_RATE have no default, so a batch with no rate shows as null, not 0.
                        If Not IsDBNull(objRate) Then dr("RATE") = objRate : dr("CUST_RATE") = objRate
                        dt.Rows.Add(dr)
                    Next
                    ' A line with no free stock in any batch still gets one row with no batch and
                    ' AVL_QTY 0, so the pending line is still listed.
                    If Not blnAny Then dt.Rows.Add(NewOrderRow(dt, drSo, drLine, strReason))
                Next
                dsOut.Tables.Add(dt)
                dsOut.Tables.Add(dtTax)
                ' Scheme slabs for every product on the order are loaded in a single query.
                dsOut.Tables.Add(SchemeTable(lstProd))
                Dim dtSp As New DataTable("SpPrice")
                dtSp.Columns.Add("PROD_ID", GetType(String)) : dtSp.Columns.Add("SP_PRICE", GetType(Double))
                dsOut.Tables.Add(dtSp)
                Return dsOut
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Numeric columns default to 0 except RATE and CUST_RATE, and the code and flag columns
        ''' default to "". Leaving the two rate columns without a default is what lets
        ''' cmdViewOrder_Click keep a missing price as null.
        ''' </summary>
        Private Shared Function NewOrderTable() As DataTable
            Dim dt As New DataTable("Order")
            For Each strCol As String In New String() {"DOC_ID", "COM_ID", "LOC_ID", "LOB_ID", "LOB_NAME", "PROD_ID", "PROD_CODE", "PROD_NAME", "BATCH_ID"}
                dt.Columns.Add(strCol, GetType(String))
            Next
            dt.Columns.Add("MFG_DATE", GetType(DateTime))
            dt.Columns.Add("EXP_DATE", GetType(DateTime))
            For Each strCol As String In New String() {"MRP", "RATE", "PTR", "CUST_RATE", "ORD_QTY", "ORD_REF_QTY", "ORD_FREE_QTY", "AVL_QTY", "ALLOC_QTY", "ALLOC_FREE_QTY", _
                                                       "TOTAL_ALLOC_QTY", "GRACE_PERIOD", "DISC_RATE", "INST_SP_PRICE", "SCHEME_SP_PRICE", "UED", "STCK_MARGIN", "CHQ_AMT", "NewProdSchemeLimit", "FREEPROD_QTY"}
                dt.Columns.Add(strCol, GetType(Double))
                If strCol <> "RATE" AndAlso strCol <> "CUST_RATE" Then dt.Columns(strCol).DefaultValue = 0.0
            Next
            For Each strCol As String In New String() {"NEAR_EXP", "SCHEME_NO", "SCHEME_TYPE", "ISUCP", "IF_SP_PRICE", "FREEPROD_ID", "INST_ID", "REASON_ID"}
                dt.Columns.Add(strCol, GetType(String))
                dt.Columns(strCol).DefaultValue = ""
            Next
            Return dt
        End Function

        ''' <summary>
        ''' Fills the order and line fields shared by every batch row of a line. ORD_QTY and
        ''' ORD_REF_QTY both start at the pending quantity. The caller sets the batch, stock and
        ''' rate fields and adds the row to the table.
        ''' </summary>
        Private Shared Function NewOrderRow(ByVal dt As DataTable, ByVal drSo As DataRow, ByVal drLine As DataRow, ByVal strReason As String) As DataRow
            Dim dr As DataRow = dt.NewRow()
            dr("DOC_ID") = drSo("COMP_DOC_ID") : dr("COM_ID") = drSo("COM_ID") : dr("LOC_ID") = drSo("LOC_ID")
            dr("LOB_ID") = drLine("LOB_ID").ToString : dr("LOB_NAME") = drLine("LOB_NAME").ToString
            dr("PROD_ID") = drLine("PROD_ID") : dr("PROD_CODE") = drLine("PROD_CODE").ToString : dr("PROD_NAME") = drLine("PROD_NAME").ToString
            dr("ORD_QTY") = drLine("PENDING") : dr("ORD_REF_QTY") = drLine("PENDING") : dr("ORD_FREE_QTY") = drLine("FREE_QTY")
            dr("DISC_RATE") = drLine("DISCOUNT")
            dr("CHQ_AMT") = drSo("CHQ_AMT") : dr("INST_ID") = drSo("INST_ID") : dr("IF_SP_PRICE") = "N" : dr("NEAR_EXP") = "N"
            dr("REASON_ID") = If(strReason, "")
            Return dr
        End Function

        ''' <summary>
        ''' Table Scheme: the slabs of the products' schemes (PROD_ID, SCHEME_No, SCHEME_TYPE, FROM_SLAB,
        ''' UPTO_SLAB, BASE_VALUE, FREE_VALUE, FREE_PROD_ID, IS_EXCLUSIVE, GracePeriod, LOC_ID,
        ''' CUST_TYPE_ID, TAX_BASE, ACC_ID, INST_ID) from the scheme master SndHoScheme when there is
        ''' one (the columns it has), else empty.
        ''' </summary>
        Public Shared Function SchemeTable(ByVal lstProd As List(Of String)) As DataTable
            Dim dt As New DataTable("Scheme")
            For Each strCol As String In New String() {"PROD_ID", "SCHEME_No", "SCHEME_TYPE", "FREE_PROD_ID", "IS_EXCLUSIVE", "GracePeriod", "LOC_ID", "CUST_TYPE_ID", "TAX_BASE", "ACC_ID", "INST_ID"}
                dt.Columns.Add(strCol, GetType(String)).DefaultValue = ""
            Next
            For Each strCol As String In New String() {"FROM_SLAB", "UPTO_SLAB", "BASE_VALUE", "FREE_VALUE"}
                dt.Columns.Add(strCol, GetType(Double)).DefaultValue = 0.0
            Next
            dt.Columns("IS_EXCLUSIVE").DefaultValue = "N" : dt.Columns("GracePeriod").DefaultValue = "N"
            ' With no products, or when sqlite_master has no SndHoScheme table or view, the typed
            ' empty table is returned, so callers always get the same columns.
            If lstProd.Count = 0 OrElse CInt(Db.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE type IN ('table', 'view') AND name = 'SndHoScheme'")) = 0 Then Return dt
            ' One ? placeholder per product: three products give IN (?, ?, ?), with the product
            ' ids passed as the parameters in the same order.
            Dim dsS As DataSet = Db.GetDataSet("S", "SELECT * FROM SndHoSchemeFlat WHERE PROD_ID IN (" & String.Join(", ", Enumerable.Repeat("?", lstProd.Count)) & ")", lstProd.Cast(Of Object).ToArray())
            For Each drS As DataRow In dsS.Tables(0).Rows
                ' Where the source has an ISACTIVE column, rows marked N are skipped; any other
                ' value, or no such column, keeps the row.
                If dsS.Tables(0).Columns.Contains("ISACTIVE") AndAlso drS("ISACTIVE").ToString = "N" Then Continue For
                Dim dr As DataRow = dt.NewRow()
                For Each dc As DataColumn In dt.Columns
                    ' Only columns present in both tables are copied, and nulls are skipped.
                    ' Missing data therefore keeps the defaults: "" for text, 0 for numbers, and N
                    ' for IS_EXCLUSIVE and GracePeriod.
                    If dsS.Tables(0).Columns.Contains(dc.ColumnName) AndAlso Not IsDBNull(drS(dc.ColumnName)) Then dr(dc.ColumnName) = drS(dc.ColumnName)
                Next
                ' UPTO_SLAB 0 means the slab has no upper bound. Example: a slab from 10 with
                ' upper bound 0 becomes 10 to 999999999.
                If CDbl(dr("UPTO_SLAB")) = 0 Then dr("UPTO_SLAB") = 999999999.0
                ' When no free product is named, the free goods are the scheme product itself.
                If dr("FREE_PROD_ID").ToString = "" Then dr("FREE_PROD_ID") = dr("PROD_ID")
                dt.Rows.Add(dr)
            Next
            Return dt
        End Function

        ''' <summary>True when the customer has been invoiced the product at the location before.</summary>
        Public Function CheckProductInvoicedForCustomer(ByVal strAccId As String, ByVal strProdId As String, ByVal strLocId As String) As Boolean
            Try
                ' Counts invoice lines (DOC_TYPE IN) of the product for that account and location,
                ' and returns True for any count above 0.
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndDocDetail d JOIN SndDocument h ON h.DOC_ID = d.DOC_ID WHERE h.DOC_TYPE = 'IN' AND h.ACC_ID = ? AND h.LOC_ID = ? AND d.PROD_ID = ?", strAccId, strLocId, strProdId)) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Stop-supply checks of the teams the order allocates (StopSupply, one row a team, and
        ''' AllocLobList): LastTransactDate of each team (its last stock movement at the location),
        ''' and for each team the credit limit (SndCustLimit) against what the customer owes
        ''' (its invoices less receipts) plus this order's value; earlier approval requests of the
        ''' order (SndStopSupplyApproval) set the statuses: AS pending, A approved, R rejected.
        ''' </summary>
        Public Function validateStopSupply(ByVal dsParam As DataSet) As DataSet
            Try
                ' The results are written into a copy of dsParam and returned, so the caller's
                ' DataSet is left unchanged.
                Dim ds As DataSet = dsParam.Copy()
                Dim dtSS As DataTable = ds.Tables("StopSupply")
                For Each dr As DataRow In ds.Tables("AllocLobList").Rows
                    ' The location is read from the default value of the StopSupply LOC_ID column,
                    ' not from a row, so the caller must set that default before calling.
                    Dim objLast As Object = Db.Scalar("SELECT MAX(DOC_DATE) FROM SndStockLedger WHERE LOC_ID = ? AND LOB_ID = ?", dtSS.Columns("LOC_ID").DefaultValue, dr("LOB_ID"))
                    dr("LastTransactDate") = If(objLast Is Nothing OrElse IsDBNull(objLast), New Date(1900, 1, 1), CDate(objLast))
                    dr("isValid") = True
                Next
                For Each dr As DataRow In dtSS.Rows
                    Dim strAcc As String = dr("ACC_ID").ToString, strLob As String = dr("LOB_ID").ToString
                    ' Each row starts with all three approval flags set to the string "False".
                    ' Only the credit-limit flag can become "True" below.
                    dr("ChqBounceAppReqd") = "False" : dr("OverDueAppReqd") = "False" : dr("CreditLimitAppReqd") = "False"
                    Dim objLimit As Object = Db.Scalar("SELECT CUST_CREDIT_LIMIT FROM SndCustLimit WHERE ACC_ID = ? AND LOB_ID = ?", strAcc, strLob)
                    ' A missing or null limit gives 0, and a limit of 0 skips the credit check
                    ' entirely.
                    Dim dblLimit As Double = If(objLimit Is Nothing OrElse IsDBNull(objLimit), 0, CDbl(objLimit))
                    ' Outstanding is invoices minus receipts over the account's IN and RC
                    ' documents that are not cancelled, with a null STATUS counted as active.
                    ' Example: invoices of 1000 and 500 and a receipt of 600 give 900. The sum is
                    ' not limited to the team.
                    Dim dblOs As Double = CDbl(Db.Scalar("SELECT IFNULL(SUM(CASE WHEN DOC_TYPE = 'IN' THEN DOC_AMT ELSE -DOC_AMT END), 0) FROM SndDocument WHERE ACC_ID = ? AND DOC_TYPE IN ('IN', 'RC') AND IFNULL(STATUS, 'A') <> 'C'", strAcc))
                    dr("CreditLimit") = dblLimit : dr("OsValue") = dblOs
                    ' Example: limit 1000, outstanding 900 and order 150 give 1050, which is above
                    ' 1000, so a message is set. An order of 100 reaches exactly 1000 and passes.
                    ' Val gives 0 for a blank or non-numeric OrderValue.
                    If dblLimit > 0 AndAlso dblOs + Val(dr("OrderValue").ToString) > dblLimit Then
                        dr("CreditLimitMsg") = "Credit limit " & Format(dblLimit, "0.00") & ", outstanding " & Format(dblOs, "0.00") & ", order " & Format(Val(dr("OrderValue").ToString), "0.00")
                        ' Approval is demanded only when the parameter
                        ' gstrApprovalMandatoryDispatchLimit reads TRUE in any letter case.
                        ' Otherwise the message is set but the flag stays "False".
                        dr("CreditLimitAppReqd") = If(UCase(ParamValue(dr("COM_ID").ToString, strLob, dr("LOC_ID").ToString, "gstrApprovalMandatoryDispatchLimit")) = "TRUE", "True", "False")
                    End If
                    ' Earlier requests overwrite the statuses: P becomes AS, other status values
                    ' such as A or R pass through as stored, and approval types other than C, O
                    ' and B are ignored.
                    Dim dsApp As DataSet = Db.GetDataSet("App", "SELECT APPROVAL_TYPE, STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = ? AND LOB_ID = ?", dr("COMP_DOC_ID").ToString, strLob)
                    For Each drA As DataRow In dsApp.Tables(0).Rows
                        Dim strStatus As String = If(drA("STATUS").ToString = "P", "AS", drA("STATUS").ToString)
                        Select Case drA("APPROVAL_TYPE").ToString
                            Case "C" : dr("CreditLimitStatus") = strStatus
                            Case "O" : dr("OverdueStatus") = strStatus
                            Case "B" : dr("ChqBounceStatus") = strStatus
                        End Select
                    Next
                Next
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Private Shared Function ParamValue(ByVal strCom As String, ByVal strLob As String, ByVal strLoc As String, ByVal strKey As String) As String
            ' Among rows for the company, location and key, a row for the team sorts first.
            ' Without one, a row for any other team is taken. Missing or null gives "".
            Dim obj As Object = Db.Scalar("SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOC_ID = ? AND PARAM_ID = ? ORDER BY CASE WHEN LOB_ID = ? THEN 0 ELSE 1 END LIMIT 1", strCom, strLoc, strKey, strLob)
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return CStr(obj)
        End Function

        ''' <summary>Records an approval request (STATUS P) for every team row whose credit-limit, overdue or bounce status is S.</summary>
        Public Sub SendOrderForApproval(ByVal dsData As DataSet)
            Try
                ' All delete and insert pairs run on one connection inside one transaction,
                ' committed after the last row.
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsData.Tables("StopSupply").Rows
                            For Each strType As String In New String() {"C", "O", "B"}
                                Dim strCol As String = If(strType = "C", "CreditLimitStatus", If(strType = "O", "OverdueStatus", "ChqBounceStatus"))
                                ' Only a status of exactly S is sent; rows with AS, A, R or a
                                ' blank status are skipped.
                                If dr(strCol).ToString <> "S" Then Continue For
                                Dim strMsgCol As String = If(strType = "C", "CreditLimitMsg", If(strType = "O", "OverdueMsg", "ChqBounceMsg"))
                                ' Deleting first keeps at most one request per order, team and
                                ' approval type, so sending again replaces an earlier request with
                                ' a fresh P one.
                                Db.Execute(cn, "DELETE FROM SndStopSupplyApproval WHERE COMP_DOC_ID = ? AND LOB_ID = ? AND APPROVAL_TYPE = ?", dr("COMP_DOC_ID").ToString, dr("LOB_ID").ToString, strType)
                                ' The stored message comes from the matching Msg column,
                                ' ORDER_VALUE is OrderValue read with Val, and LOG_DATE is the
                                ' current time.
                                Db.Execute(cn, "INSERT INTO SndStopSupplyApproval (COMP_DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, APPROVAL_TYPE, MESSAGE, ORDER_VALUE, STATUS, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 'P', ?, ?)", _
                                    dr("COMP_DOC_ID").ToString, dr("COM_ID").ToString, dr("LOC_ID").ToString, dr("LOB_ID").ToString, dr("ACC_ID").ToString, strType, dr(strMsgCol).ToString, Val(dr("OrderValue").ToString), dr("USER_ID").ToString, Now)
                            Next
                        Next
                        tx.Commit()
                    End Using
                End Using
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Makes a pack list of one team's allocated order rows (HDR, Order) and the free products
        ''' allocated in the free-product dialog (dsFree), through bsPackList.CmdAllocate_Click; the
        ''' rows' own free quantities are kept. A non-saleable transfer keeps its reason. Returns the
        ''' message to show (an error is thrown).
        ''' </summary>
        Public Function CmdAllocate_Click(ByVal dsData As DataSet, ByVal dsFree As DataSet) As String
            Try
                ' The first HDR row carries the party, sub type, transporter, session and
                ' currency. Without it, this throws before anything is written.
                Dim drH As DataRow = dsData.Tables("HDR").Rows(0)
                Dim strSub As String = drH("DOC_SUB_TYPE").ToString
                Dim objPkl As New WsPackList.fnaPackList
                objPkl.ACC_ID = drH("ACC_ID").ToString
                objPkl.TRANSTYPE = "ININ"
                objPkl.SUBTRANSTYPE = strSub
                objPkl.TranId = drH("Transporter_ID").ToString
                ' The account's tax base picks the product tax rate for each line. An account with
                ' no row gives "".
                Dim strTaxBase As String = CStr(If(Db.Scalar("SELECT IFNULL(TAX_BASE, '') FROM SndAccounts WHERE ACC_ID = ?", objPkl.ACC_ID), ""))
                Dim dt As New DataTable("Details")
                For Each strCol As String In New String() {"Com_Doc_ID", "LobId", "ProdId", "ProdName", "BatchId", "AlocQty", "ToTAlocQty", "OrdRefQty", "FreeQty", "Rate", "DiscRate", "TaxRate", "Seq_Id"}
                    dt.Columns.Add(strCol, GetType(String))
                Next
                For Each dr As DataRow In dsData.Tables("Order").Rows
                    ' Rows whose ALLOC_QTY is 0, blank or negative are left out; Val turns blank
                    ' into 0.
                    If Val(dr("ALLOC_QTY").ToString) <= 0 Then Continue For
                    ' NT lines carry tax 0. Every other sub type takes the product's rate for the
                    ' customer's tax base.
                    Dim dblTax As Double = If(strSub = "NT", 0, bsBilling.ProductTaxRate(dr("PROD_ID").ToString, strTaxBase))
                    ' OrdRefQty 0: the form has already shared the free quantity out over the batches.
                    dt.Rows.Add(dr("DOC_ID"), dr("LOB_ID"), dr("PROD_ID"), dr("PROD_ID"), dr("BATCH_ID"), CStr(Val(dr("ALLOC_QTY").ToString)), CStr(Val(dr("ALLOC_QTY").ToString)), "0", _
                        CStr(Val(dr("ALLOC_FREE_QTY").ToString)), CStr(Val(dr("RATE").ToString)), CStr(Val(dr("DISC_RATE").ToString)), CStr(dblTax), "")
                Next
                ' Throws before calling bsPackList when no row has a positive allocation.
                If dt.Rows.Count = 0 Then Throw New ApplicationException("Nothing To Allocate")
                objPkl.FlxOrd = New DataSet
                objPkl.FlxOrd.Tables.Add(dt)
                Dim objLogin As New fnaLoginData
                objLogin.CompCode = drH("COM_ID").ToString : objLogin.LocCode = drH("LOC_ID").ToString : objLogin.LOB = drH("LOB_ID").ToString
                ' LoginDate is passed on as dd/MM/yyyy text, and DBNull gives an empty string.
                objLogin.LogDate = If(IsDBNull(drH("LoginDate")), "", CDate(drH("LoginDate")).ToString("dd/MM/yyyy")) : objLogin.UserId = drH("USER_ID").ToString : objLogin.LogYear = drH("YEAR_ID").ToString
                Dim bs As New bsPackList
                ' A failure shows up in objPkl.ErrorMessage after the call and is turned into an
                ' exception on the next line.
                bs.CmdAllocate_Click(objPkl, objLogin, "", dsFree, drH("Currency_ID").ToString, drH("Exchange_Rate").ToString)
                If objPkl.ErrorMessage <> "" Then Throw New ApplicationException(objPkl.ErrorMessage)
                ' The reason and non-saleable flag are written after the pack list exists, keyed
                ' by the PKL_ID that bsPackList left in StrPklID.
                Db.Execute("UPDATE SndPackList SET REASON_ID = ?, IS_NONSALEABLE = ? WHERE PKL_ID = ?", drH("REASON_ID").ToString, drH("ISNonSaleableSTN").ToString, objPkl.StrPklID)
                Return objPkl.DisplayMessage
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' An open pack list: PklList (its lines) and TaxDataProductWise (the elements of each line:
        ''' 01 gross, 03 discount, 10 pack-list value, 06 GST at the line's rate, and one 98 round-off
        ''' row the form works out).
        ''' </summary>
        Public Function CmdViewPkl_Click(ByVal dsParam As DataSet) As DataSet
            Try
                Dim strPklId As String = Param(dsParam, "DOC_ID")
                ' Only lines of a pack list still in STATUS P are returned. Batch rates are taken
                ' for the selling location's own state, and a missing MRP or UED becomes 0.
                ' EXP_DATE is text in day/month/year form.
                Dim ds As DataSet = Db.GetDataSet("PklList", "SELECT d.LINE_NO AS SEQ_ID, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.BATCH_ID, strftime('%d/%m/%Y', b.EXP_DATE) AS EXP_DATE, d.QTY, d.FREE_QTY, d.RATE, " & _
                    "IFNULL(r.MRP, 0) AS MRP, d.DISC_PER AS DISC_RATE, IFNULL(r.UED, 0) AS UED, IFNULL(b.ISUCP, 'N') AS IS_UCP, 0 AS GRACE_PERIOD, 0 AS UED_DISC, IFNULL(h.REASON_ID, '') AS REASON_ID, d.TAX_PER " & _
                    "FROM SndPackListDetail d JOIN SndPackList h ON h.PKL_ID = d.PKL_ID JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                    "LEFT JOIN SndBatch b ON b.LOC_ID = h.LOC_ID AND b.PROD_ID = d.PROD_ID AND b.BATCH_ID = d.BATCH_ID " & _
                    "LEFT JOIN SndBatchRate r ON r.LOC_ID = h.LOC_ID AND r.PROD_ID = d.PROD_ID AND r.BATCH_ID = d.BATCH_ID AND r.STATE_ID = (SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = h.LOC_ID) " & _
                    "WHERE d.PKL_ID = ? AND h.STATUS = 'P' ORDER BY d.LINE_NO", strPklId)
                ' An unknown pack list and one that is no longer open both return no lines and get
                ' the same message.
                If ds.Tables(0).Rows.Count = 0 Then Throw New ApplicationException("Packlist already Allocated or Reversed")
                Dim strAcc As String = CStr(Db.Scalar("SELECT ACC_ID FROM SndPackList WHERE PKL_ID = ?", strPklId))
                Dim dt As New DataTable("TaxDataProductWise")
                For Each strCol As String In New String() {"PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "ELE_NAME"}
                    dt.Columns.Add(strCol, GetType(String))
                Next
                dt.Columns.Add("ELE_POSITION", GetType(Integer))
                dt.Columns.Add("EFFECT", GetType(String)) : dt.Columns.Add("ELE_TYPE", GetType(String))
                dt.Columns.Add("ELE_RATE", GetType(Double)) : dt.Columns.Add("BASED_ON", GetType(Double)) : dt.Columns.Add("ELE_VALUE", GetType(Double))
                dt.Columns.Add("FORMULA", GetType(String)) : dt.Columns.Add("ACC_ID", GetType(String))
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Per line, gross is QTY × RATE rounded to 2 places, discount is gross ×
                    ' DISC_RATE / 100, value is gross − discount, and GST is value × TAX_PER /
                    ' 100. Example: 10 × 12.5 gives 125, a 10 per cent discount gives 12.5, the
                    ' value is 112.5, and 12 per cent GST gives 13.5.
                    Dim dblAmt As Double = Math.Round(CDbl(dr("QTY")) * CDbl(dr("RATE")), 2)
                    Dim dblDisc As Double = Math.Round(dblAmt * CDbl(dr("DISC_RATE")) / 100, 2)
                    Dim dblTaxPc As Double = CDbl(dr("TAX_PER"))
                    ' Each element row is keyed by product, line number as text and batch, which
                    ' ties it to its line in PklList.
                    Dim objK() As Object = {dr("PROD_ID"), CStr(dr("SEQ_ID")), dr("BATCH_ID")}
                    ' ELE_POSITION runs 1 to 4 for the line elements. The discount row has EFFECT
                    ' L, while the gross, pack-list value and GST rows have A.
                    dt.Rows.Add(objK(0), objK(1), objK(2), "01", "GROSS VALUE", 1, "A", "A", 0, dblAmt, dblAmt, "", strAcc)
                    dt.Rows.Add(objK(0), objK(1), objK(2), "03", "TRADE DISCOUNT", 2, "L", "P", 0, dblAmt, dblDisc, "", strAcc)
                    dt.Rows.Add(objK(0), objK(1), objK(2), "10", "PACKLIST VALUE", 3, "A", "A", 0, dblAmt - dblDisc, dblAmt - dblDisc, "", strAcc)
                    dt.Rows.Add(objK(0), objK(1), objK(2), "06", "GST", 4, "A", "P", dblTaxPc, dblAmt - dblDisc, Math.Round((dblAmt - dblDisc) * dblTaxPc / 100, 2), "RATE", strAcc)
                Next
                ' A single row with empty product keys and position 9 sorts after every line
                ' element. Its value is 0 here.
                dt.Rows.Add("", "", "", "98", "ROUND OFF", 9, "A", "A", 0, 0, 0, "", strAcc)
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table DBNote: the customer's debit notes (SndDocument sub type DN) not yet attached to an invoice (Chk, DOC_ID, USER_DOC_NO, DOC_DATE, DAMOUNT, REASON_NAME, REASON_ID).</summary>
        Public Function GetDBNoteData(ByVal strAccId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLoginDate As String) As DataSet
            Try
                ' A debit note is open while its ORDER_REF_NO is empty or null and it is not
                ' cancelled. Every row starts unticked with Chk 0.
                Dim ds As DataSet = Db.GetDataSet("DBNote", "SELECT 0 AS Chk, DOC_ID, USER_DOC_NO, strftime('%d/%m/%Y', DOC_DATE) AS DOC_DATE, DOC_AMT AS DAMOUNT, IFNULL(REMARKS, '') AS REASON_NAME, '' AS REASON_ID FROM SndDocument " & _
                    "WHERE ACC_ID = ? AND LOC_ID = ? AND DOC_SUB_TYPE = 'DN' AND IFNULL(ORDER_REF_NO, '') = '' AND IFNULL(STATUS, 'A') <> 'C' ORDER BY DOC_DATE", strAccId, strLocId)
                ' A column's DataType can only change while the table is empty. So Chk is retyped
                ' to Boolean on an empty clone, and the rows are then imported into it.
                Dim dt As DataTable = ds.Tables(0).Clone()
                dt.Columns("Chk").DataType = GetType(Boolean)
                For Each dr As DataRow In ds.Tables(0).Rows
                    dt.ImportRow(dr)
                Next
                ds.Tables.Remove("DBNote")
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Turns the pack list (HDR: PklID, DOC_SUB_TYPE, UserID, LoginDate) into an invoice (DOC_TYPE IN)
        ''' or, for sub types G…, a stock transfer (ST), through bsPackList.InsertData; ticked debit
        ''' notes (DBNote) are attached to the invoice (ORDER_REF_NO). Returns the message to show.
        ''' </summary>
        Public Function CmdInvoice_Click(ByVal dsData As DataSet) As String
            Try
                Dim drH As DataRow = dsData.Tables("HDR").Rows(0)
                Dim strPklId As String = drH("PklID").ToString
                Dim strSub As String = drH("DOC_SUB_TYPE").ToString
                Dim dsP As DataSet = Db.GetDataSet("Pkl", "SELECT p.ACC_ID, p.LOB_ID, p.COM_ID, p.LOC_ID, p.STATUS, IFNULL(a.TAX_BASE, '') AS TAX_BASE, IFNULL(a.ACC_NAME, '') AS ACC_NAME FROM SndPackList p LEFT JOIN SndAccounts a ON a.ACC_ID = p.ACC_ID WHERE p.PKL_ID = ?", strPklId)
                ' The pack list is re-read here rather than taken from the form. One that is
                ' missing or no longer STATUS P is refused.
                If dsP.Tables(0).Rows.Count = 0 OrElse dsP.Tables(0).Rows(0)("STATUS").ToString <> "P" Then Throw New ApplicationException("Packlist already Allocated or Reversed")
                Dim drP As DataRow = dsP.Tables(0).Rows(0)
                Dim objInfo As New WsPackList.fnaPackList
                objInfo.StrPklID = strPklId
                objInfo.StrPklCustID = drP("ACC_ID").ToString
                objInfo.strPklCustName = drP("ACC_NAME").ToString
                objInfo.StrPklCustBillBase = drP("TAX_BASE").ToString
                objInfo.StrPklLOBID = drP("LOB_ID").ToString
                objInfo.TRANSTYPE = "ININ"
                objInfo.SUBTRANSTYPE = strSub
                objInfo.CONST_SUBDOCTYPE_TRANSFERINVOICE = ""
                ' Sub types containing G are sent with transfer doc type INST; the others leave it
                ' empty.
                objInfo.CONST_DOCTYPE_TRANSFERINVOICE = If(strSub.Contains("G"), "INST", "")
                Dim objLogin As New WsPackList.fnaLoginData
                objLogin.CompCode = drP("COM_ID").ToString : objLogin.LocCode = drP("LOC_ID").ToString : objLogin.LOB = drP("LOB_ID").ToString
                objLogin.UserId = drH("UserID").ToString : objLogin.LogYear = drH("YEAR_ID").ToString
                objLogin.LogDate = If(IsDBNull(drH("LoginDate")), "", CDate(drH("LoginDate")).ToString("dd/MM/yyyy"))
                Dim strMsg As String = New bsPackList().InsertData(objInfo, objLogin, Nothing, Nothing, Nothing, drH("Currency").ToString, drH("ExchangeRate").ToString)
                ' An empty reply, or one starting with ERR, is treated as a failure. ErrorMessage,
                ' when set, is preferred as the text.
                If strMsg = "" OrElse strMsg.StartsWith("ERR") Then Throw New ApplicationException(If(objInfo.ErrorMessage <> "", objInfo.ErrorMessage, strMsg))
                If dsData.Tables.Contains("DBNote") Then
                    ' The invoice id is read back from INV_DOC_ID after InsertData. Ticked notes
                    ' are then linked one UPDATE at a time, after the invoice has already been
                    ' saved.
                    Dim strInv As String = CStr(Db.Scalar("SELECT INV_DOC_ID FROM SndPackList WHERE PKL_ID = ?", strPklId))
                    For Each dr As DataRow In dsData.Tables("DBNote").Rows
                        ' DBNull in Chk counts as unticked.
                        If Not IsDBNull(dr("Chk")) AndAlso CBool(dr("Chk")) Then Db.Execute("UPDATE SndDocument SET ORDER_REF_NO = ? WHERE DOC_ID = ?", strInv, dr("DOC_ID").ToString)
                    Next
                End If
                Return strMsg
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Reverses an open pack list (DOC_ID): the order gets its quantities back. Returns "PackList Reversed", or the reason it cannot be.</summary>
        Public Function ReversePkList(ByVal dsData As DataSet) As String
            Try
                Dim strPklId As String = Param(dsData, "DOC_ID")
                Dim objInfo As New WsPackList.fnaPackList
                Dim objLogin As New WsPackList.fnaLoginData
                ' Only UserId is set on the login, so ReversePkList receives the other session
                ' fields empty. A False result returns ErrorMessage as the text to show instead of
                ' throwing.
                objLogin.UserId = ""
                If New bsPackList().ReversePkList(strPklId, objInfo, objLogin) Then Return "PackList Reversed"
                Return objInfo.ErrorMessage
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

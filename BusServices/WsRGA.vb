' Backs the new sales-return screen for both returns and return requests, turning its DataSets
' into the calls and tables of the older bsRGA layer. Reading starts with the lists of
' frmRgaNew_Load and the invoice lookups, cmdGetDetails_Click for one batch and
' CmdViewInvoice_Click for a whole invoice; their quantities already net off active returns and
' pending requests. Saving and updating share one path: ReadHeader and ReadLines map HDR and
' Details onto ObjRetGoodAdv, fnaLoginInf and a Lines table, and bsRGA writes the document. After
' that the CST flag is set and WritePrintRows refreshes the print copy. Txt, Num and DateOf turn
' database nulls into empty text, zero and the zero date throughout.
Imports BusServices.WsRetGoodAdv

Namespace WsRGA

    ''' <summary>
    ''' The new sales return screen (frmRgaNew): returns (RGA, DOC_SUB_TYPE 'RG') and return requests
    ''' (DOC_SUB_TYPE 'OA', sent for HO approval). It keeps them where the old return screen does
    ''' (SndRGA, SndRGADetail, the 'RG' SndDocument and the stock of saleable lines): saving,
    ''' editing and cancelling go through bsRGA. Its DataSets carry the tables the screen reads
    ''' (ACCOUNT, PRODUCT, REASON, Invoice, RGADetails …).
    ''' </summary>
    Partial Public Class WsRGA

        ''' <summary>
        ''' Nothing and DBNull both read as empty text, so callers can compare with an empty string
        ''' without a null check.
        ''' </summary>
        Private Shared Function Txt(ByVal obj As Object) As String
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return obj.ToString()
        End Function

        ''' <summary>
        ''' Nulls read as 0. Other values go through Val, which takes the leading number of the
        ''' text, so "12 units" gives 12 and a non-numeric text gives 0.
        ''' </summary>
        Private Shared Function Num(ByVal obj As Object) As Double
            If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
            Return Val(obj.ToString())
        End Function

        ''' <summary>
        ''' Null or blank gives Nothing, which is the zero Date in year 1; ReadHeader and DateText
        ''' detect it by a year below 1900. A Date passes through, and any other text is read by
        ''' bsBilling.LoginDate.
        ''' </summary>
        Private Shared Function DateOf(ByVal obj As Object) As Date
            If obj Is Nothing OrElse IsDBNull(obj) OrElse Trim(obj.ToString()) = "" Then Return Nothing
            If TypeOf obj Is Date Then Return CDate(obj)
            Return bsBilling.LoginDate(obj.ToString())
        End Function

        ''' <summary>
        ''' The screen's lists (input row COM_ID, LOB_ID, LOC_ID): ACCOUNT (the company's customers,
        ''' inactive ones too: CheckCustomerActive refuses those), PRODUCT (active products) and
        ''' REASON (return reasons, source R).
        ''' </summary>
        Public Function frmRgaNew_Load(ByVal dsInput As DataSet, ByVal blnRequest As Boolean) As DataSet
            Try
                Dim dr As DataRow = dsInput.Tables(0).Rows(0)
                Dim strCompId As String = Txt(dr("COM_ID")), strLocId As String = Txt(dr("LOC_ID"))
                ' Customers are accounts of type D whose company is this one or unset. Inactive
                ' ones are included, with ACTIVE defaulting to Y. The company id fills both
                ' placeholders.
                Dim ds As DataSet = Db.GetDataSet("ACCOUNT", "SELECT ACC_ID, IFNULL(ACC_CODE, ACC_ID) AS ACC_CODE, ACC_NAME, IFNULL(CITY, '') AS CITY, IFNULL(TAX_BASE, 'L') AS TAX_BASE, " & _
                    "IFNULL(STATE_ID, '') AS STATE_ID, IFNULL(CUST_TYPE_ID, 1) AS CUST_TYPE_ID, IFNULL(ACTIVE, 'Y') AS ACTIVE FROM SndAccounts " & _
                    "WHERE ACC_TYPE = 'D' AND IFNULL(COM_ID, ?) = ? ORDER BY ACC_NAME", strCompId, strCompId)
                ' Products without ISACTIVE count as active. OldSalesTax is the TAX_PER of the
                ' first tax row for the product at the login location, or 0 when there is none.
                Db.Fill(ds, "PRODUCT", "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, IFNULL(P.PROD_NEAR_EXP_MONTH, 0) AS PROD_NEAR_EXP_MONTH, IFNULL(P.UCP, 'N') AS UCP, " & _
                    "IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(P.LOB_ID, '') AS LOB_ID, " & _
                    "IFNULL((SELECT T.TAX_PER FROM SndHoProductTax T WHERE T.PROD_ID = P.PROD_ID AND T.LOC_ID = ? LIMIT 1), 0) AS OldSalesTax " & _
                    "FROM SndHoProduct P WHERE IFNULL(P.ISACTIVE, 'Y') = 'Y' ORDER BY P.PROD_NAME", strLocId)
                Db.Fill(ds, "REASON", "SELECT REASON_ID, REASON_NAME, IFNULL(UPDATE_STOCK, 'N') AS UPDATE_STOCK FROM SndHoReason WHERE SOURCE_ID = 'R' ORDER BY REASON_NAME")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>"" when the customer and the product may take a return, else the reason they can't.</summary>
        Public Function CheckCustomerActive(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strProdId As String) As String
            Try
                ' The customer is checked before the product, so an inactive customer's message
                ' wins. A customer with no row reads as Nothing and is refused, while a null
                ' ACTIVE counts as Y.
                Dim obj As Object = Db.Scalar("SELECT IFNULL(ACTIVE, 'Y') FROM SndAccounts WHERE ACC_ID = ?", If(strAccId, ""))
                If obj Is Nothing Then Return "Customer not found."
                If CStr(obj) <> "Y" Then Return "Customer is Inactive. Return can't be taken from an Inactive Customer."
                ' Unlike the customer, a product with no row passes; only a product whose ISACTIVE
                ' is set to something other than Y is refused.
                obj = Db.Scalar("SELECT IFNULL(ISACTIVE, 'Y') FROM SndHoProduct WHERE PROD_ID = ?", If(strProdId, ""))
                If obj IsNot Nothing AndAlso CStr(obj) <> "Y" Then Return "Product is Inactive."
                Return ""
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The team (LOB_ID) of a product; strLobName gets the team's name.</summary>
        Public Function GetProductDivision(ByVal strCompId As String, ByVal strLocId As String, ByVal strProdId As Object, ByRef strLobName As String) As String
            Try
                Dim ds As DataSet = Db.GetDataSet("LOB", "SELECT IFNULL(P.LOB_ID, '') AS LOB_ID, IFNULL(L.LOB_NAME, '') AS LOB_NAME FROM SndHoProduct P " & _
                    "LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID WHERE P.PROD_ID = ?", Txt(strProdId))
                ' The colon keeps both statements inside the single-line If, so an unknown product
                ' clears strLobName and returns an empty team. A product whose team is missing
                ' from SndHoLob still returns its LOB_ID, with an empty name.
                If ds.Tables(0).Rows.Count = 0 Then strLobName = "" : Return ""
                strLobName = Txt(ds.Tables(0).Rows(0)("LOB_NAME"))
                Return Txt(ds.Tables(0).Rows(0)("LOB_ID"))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The typed table of invoice lines the return grid shows (Invoice).</summary>
        Private Shared Function NewInvoiceTable() As DataTable
            Dim dt As New DataTable("Invoice")
            For Each strCol As String In New String() {"DOC_ID", "DOC_NO", "USER_DOC_NO"}
                dt.Columns.Add(strCol, GetType(String))
            Next
            dt.Columns.Add("DOC_DATE", GetType(Date))
            For Each strCol As String In New String() {"LOB_ID", "SEQ_ID", "REASON_ID", "REASON", "UPDATESTOCK"}
                dt.Columns.Add(strCol, GetType(String))
            Next
            For Each strCol As String In New String() {"OUT_QTY", "FREE_QTY", "RET_QTY", "RET_FQTY", "RATE", "TAX_RATE", "MRP", "DISC_RATE", "DISC_PRICE", "SP_DISC", "DISC_PER", "OCT_RATE"}
                ' Numeric columns default to 0, so rows built by copying only non-null values
                ' never hold DBNull in a quantity or rate. RET_QTY and RET_FQTY therefore start at
                ' 0 for the screen to fill.
                dt.Columns.Add(strCol, GetType(Double)).DefaultValue = 0.0
            Next
            dt.Columns.Add("BATCH_ITEM", GetType(String))
            dt.Columns.Add("MFG_DATE", GetType(Date))
            dt.Columns.Add("EXP_DATE", GetType(Date))
            dt.Columns.Add("PROD_ID", GetType(String))
            dt.Columns.Add("BATCH_ID", GetType(String))
            Return dt
        End Function

        ''' <summary>
        ''' The customer's invoices of the product batch (input row COM_ID, LOB_ID, LOC_ID, ACC_ID,
        ''' PROD_ID, BATCH_ID, STATE_ID, LOC_STATE_ID, REASON_ID, RETURN_QTY), as bsRGA finds them for
        ''' the old return screen: table Invoice (a row an invoice line, RET_QTY 0 to be filled), RGA
        ''' and RGAApproval (what active returns and pending requests took back, by invoice MAIN_ID),
        ''' CN (rate corrections: none are kept), BatchRate (the batch's dates and rates; empty when
        ''' the batch is unknown) and Tax (CST_RATE).
        ''' </summary>
        Public Function cmdGetDetails_Click(ByVal dsInput As DataSet) As DataSet
            Try
                Dim dr As DataRow = dsInput.Tables(0).Rows(0)
                Dim strCompId As String = Txt(dr("COM_ID")), strLobId As String = Txt(dr("LOB_ID")), strLocId As String = Txt(dr("LOC_ID"))
                Dim strAccId As String = Txt(dr("ACC_ID")), strProdId As String = Txt(dr("PROD_ID")), strBatchId As String = Trim(Txt(dr("BATCH_ID")))
                Dim strReasonId As String = Txt(dr("REASON_ID"))
                Dim dsAcc As DataSet = Nothing, dsProd As DataSet = Nothing, strDocs As String = "", strErr As String = ""
                ' bsRGA runs the invoice search of the old screen and fills dsAcc, dsProd, strDocs
                ' and strErr through its reference parameters. Only its Distri table and strErr
                ' are read here.
                Dim dsDistri As DataSet = New bsRGA().CmdViewClick(strLocId, strCompId, strAccId, strLobId, strProdId, strBatchId, "", Txt(dr("LOC_STATE_ID")), dsAcc, dsProd, strDocs, strErr, "N")

                Dim ds As New DataSet
                Dim dtInv As DataTable = NewInvoiceTable()
                ds.Tables.Add(dtInv)
                ' One lookup serves every row: the reason's UPDATE_STOCK, defaulting to N, or N
                ' when the reason does not exist.
                Dim objStock As Object = Db.Scalar("SELECT IFNULL(UPDATE_STOCK, 'N') FROM SndHoReason WHERE REASON_ID = ?", strReasonId)
                ' An error from bsRGA, or a result without Distri, leaves the Invoice table empty
                ' while the other tables are still filled.
                If strErr = "" AndAlso dsDistri.Tables.Contains("Distri") Then
                    For Each drL As DataRow In dsDistri.Tables("Distri").Rows
                        Dim drN As DataRow = dtInv.NewRow()
                        For Each strCol As String In New String() {"DOC_ID", "DOC_NO", "USER_DOC_NO", "DOC_DATE", "LOB_ID", "SEQ_ID", "OUT_QTY", "FREE_QTY", "RATE", "TAX_RATE", "MRP", _
                                                                   "DISC_RATE", "DISC_PRICE", "SP_DISC", "DISC_PER", "OCT_RATE", "BATCH_ITEM", "MFG_DATE", "EXP_DATE"}
                            ' Only the listed columns are copied. A null is skipped, so the column
                            ' keeps its default (0 for numbers) instead of becoming DBNull.
                            If Not IsDBNull(drL(strCol)) Then drN(strCol) = drL(strCol)
                        Next
                        drN("PROD_ID") = strProdId
                        drN("BATCH_ID") = strBatchId
                        drN("REASON_ID") = strReasonId
                        ' REASON carries the reason id as well, not its name.
                        drN("REASON") = strReasonId
                        drN("UPDATESTOCK") = If(objStock Is Nothing, "N", CStr(objStock))
                        dtInv.Rows.Add(drN)
                    Next
                End If
                ' Shared head of the RGA and RGAApproval queries over active documents of this
                ' customer, product and batch, grouped by invoice MAIN_ID. QTY is the billed part,
                ' QTY less FQTY, so a line of 10 with 2 free adds 8 to QTY and 2 to FQTY. The
                ' trailing AND is completed by the sub-type clause each caller appends.
                Const TAKEN As String = "SELECT R.MAIN_ID, SUM(R.QTY - R.FQTY) AS QTY, SUM(R.FQTY) AS FQTY FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID " & _
                    "WHERE H.STATUS = 'Y' AND R.PROD_ID = ? AND R.BATCH_ID = ? AND H.ACC_ID = ? AND "
                Db.Fill(ds, "RGA", TAKEN & "H.DOC_SUB_TYPE = 'RG' GROUP BY R.MAIN_ID", strProdId, strBatchId, strAccId)
                ' Only requests still waiting on approval (APPROVAL_STATUS N) count as taken;
                ' approved or rejected requests are left out.
                Db.Fill(ds, "RGAApproval", TAKEN & "H.DOC_SUB_TYPE = 'OA' AND H.APPROVAL_STATUS = 'N' GROUP BY R.MAIN_ID", strProdId, strBatchId, strAccId)
                ' CN is returned with its columns but no rows.
                Dim dtCN As DataTable = ds.Tables.Add("CN")
                dtCN.Columns.Add("MAIN_ID", GetType(String))
                dtCN.Columns.Add("CNDN_SEQ", GetType(Integer))
                dtCN.Columns.Add("PRICE", GetType(Double))
                dtCN.Columns.Add("STAX_RATE", GetType(Double))
                ' The LEFT JOIN keeps a batch that has no rate row: it comes back once with zero
                ' rates and STATE_ID ALL, while an unknown batch gives no row.
                Db.Fill(ds, "BatchRate", "SELECT B.PROD_ID, B.BATCH_ID, B.MFG_DATE, B.EXP_DATE, IFNULL(R.STATE_ID, 'ALL') AS STATE_ID, IFNULL(R.MRP, 0) AS MRP, IFNULL(R.NRP, 0) AS NRP, " & _
                    "IFNULL(R.RATE1, 0) AS RATE1, IFNULL(R.RATE2, 0) AS RATE2, IFNULL(R.RATE3, 0) AS RATE3, IFNULL(R.RATE4, 0) AS RATE4, IFNULL(R.RATE5, 0) AS RATE5, " & _
                    "IFNULL(R.RATE6, 0) AS RATE6, IFNULL(R.RATE7, 0) AS RATE7, IFNULL(R.RATE8, 0) AS RATE8, IFNULL(R.RATE9, 0) AS RATE9 " & _
                    "FROM SndBatch B LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID " & _
                    "WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND B.BATCH_ID = ?", strLocId, strProdId, strBatchId)
                Db.Fill(ds, "Tax", "SELECT IFNULL(CST_RATE, 0) AS CST_RATE, IFNULL(TAX_PER, 0) AS TAX_PER FROM SndHoProductTax WHERE LOC_ID = ? AND PROD_ID = ?", strLocId, strProdId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The lines of one invoice of the customer (input row COM_ID, ACC_ID, LOC_ID, LOB_ID, INV_NO,
        ''' INV_DATE) for a whole invoice return: the first table (a row a line, what earlier returns
        ''' took back left out) and table Msg (Msg "" or why there is nothing to return).
        ''' </summary>
        Public Function CmdViewInvoice_Click(ByVal dsInput As DataSet) As DataSet
            Try
                Dim dr As DataRow = dsInput.Tables(0).Rows(0)
                ' OUT_QTY is what each line can still return: billed plus free quantity, less what
                ' active returns and pending requests already took for the same invoice, product
                ' and batch. QTY 10, FREE_QTY 2 and 5 returned give 7. MRP is the line's own MRP
                ' unless it is zero or null, then the batch rate's MRP, then the line rate. The
                ' invoice may be named by USER_DOC_NO or DOC_NO, its day must match, and cancelled
                ' invoices (STATUS C) are skipped.
                Dim ds As DataSet = Db.GetDataSet("Invoice", "SELECT D.DOC_ID, D.DOC_NO, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, IFNULL(D.LOB_ID, '') AS LOB_ID, " & _
                    "CAST(L.LINE_NO AS TEXT) AS SEQ_ID, L.PROD_ID, P.PROD_CODE, P.PROD_NAME, IFNULL(P.PROD_NEAR_EXP_MONTH, 0) AS PROD_NEAR_EXP_MONTH, IFNULL(P.UCP, 'N') AS UCP, " & _
                    "IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, L.BATCH_ID, B.MFG_DATE, B.EXP_DATE, " & _
                    "L.QTY + IFNULL(L.FREE_QTY, 0) - IFNULL((SELECT SUM(R.QTY) FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID WHERE H.STATUS = 'Y' " & _
                    "AND (H.DOC_SUB_TYPE = 'RG' OR H.APPROVAL_STATUS = 'N') AND R.MAIN_ID = D.DOC_ID AND R.PROD_ID = L.PROD_ID AND R.BATCH_ID = L.BATCH_ID), 0) AS OUT_QTY, " & _
                    "IFNULL(L.FREE_QTY, 0) AS FREE_QTY, COALESCE(NULLIF(L.MRP, 0), (SELECT BR.MRP FROM SndBatchRate BR WHERE BR.LOC_ID = D.LOC_ID AND BR.PROD_ID = L.PROD_ID " & _
                    "AND BR.BATCH_ID = L.BATCH_ID LIMIT 1), L.RATE) AS MRP, L.RATE, IFNULL(L.TAX_PER, 0) AS TAX_RATE, IFNULL(L.DISC_PER, 0) AS DISC_PER, 0 AS SP_DISC, 0 AS OCT_RATE " & _
                    "FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                    "LEFT JOIN SndBatch B ON B.LOC_ID = D.LOC_ID AND B.PROD_ID = L.PROD_ID AND B.BATCH_ID = L.BATCH_ID " & _
                    "WHERE D.DOC_TYPE = 'IN' AND IFNULL(D.STATUS, 'A') <> 'C' AND D.ACC_ID = ? AND D.LOC_ID = ? AND (D.USER_DOC_NO = ? OR CAST(D.DOC_NO AS TEXT) = ?) " & _
                    "AND DATE(D.DOC_DATE) = DATE(?) ORDER BY L.LINE_NO", Txt(dr("ACC_ID")), Txt(dr("LOC_ID")), Txt(dr("INV_NO")), Txt(dr("INV_NO")), DateOf(dr("INV_DATE")).Date)
                Dim dtInv As DataTable = ds.Tables("Invoice")
                ' Whether the invoice exists is recorded before any line is removed. This later
                ' tells an unknown invoice apart from one already fully returned.
                Dim blnFound As Boolean = dtInv.Rows.Count > 0
                ' Select returns an array, so rows can be removed from the table while looping
                ' over it; lines with nothing left to return drop out.
                For Each drL As DataRow In dtInv.Select("OUT_QTY <= 0")
                    dtInv.Rows.Remove(drL)
                Next
                Dim dtMsg As DataTable = ds.Tables.Add("Msg")
                dtMsg.Columns.Add("Msg", GetType(String))
                ' When returnable lines remain, Msg gets no row at all.
                If Not blnFound Then
                    dtMsg.Rows.Add("Invoice " & Txt(dr("INV_NO")) & " of " & DateOf(dr("INV_DATE")).ToString("dd/MM/yyyy") & " not found for the customer.")
                ElseIf dtInv.Rows.Count = 0 Then
                    dtMsg.Rows.Add("Invoice " & Txt(dr("INV_NO")) & " is already fully returned.")
                End If
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>True when the product went out under a near expiry allocation on the invoice (no such allocation is kept: never).</summary>
        Public Function IsNearExpiryAllocation(ByVal strInvoiceId As Object, ByVal strProdId As Object) As Boolean
            Return False
        End Function

        ''' <summary>True when an active return already took the product batch back from the invoice for the reason.</summary>
        Public Function IsRGAExists(ByVal strInvoiceId As Object, ByVal strReasonId As Object, ByVal strProdId As Object, ByVal strBatchId As Object) As Boolean
            Try
                ' Only active returns (RG) count; a pending request for the same invoice, reason,
                ' product and batch does not.
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID WHERE H.STATUS = 'Y' AND H.DOC_SUB_TYPE = 'RG' " & _
                    "AND R.MAIN_ID = ? AND R.REASON_ID = ? AND R.PROD_ID = ? AND R.BATCH_ID = ?", Txt(strInvoiceId), Txt(strReasonId), Txt(strProdId), Txt(strBatchId))) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>True when another pending request (not strReqNo) holds the invoice, product and batch (bsRGA's check).</summary>
        Public Function CheckRequestExists(ByVal strInvoiceId As Object, ByVal strProdId As Object, ByVal strBatchId As Object, ByVal strReqNo As String) As Boolean
            ' A Nothing request number is passed on as empty text.
            Return New bsRGA().CheckRequestExists(Txt(strInvoiceId), Txt(strProdId), Txt(strBatchId), If(strReqNo, ""))
        End Function

        ''' <summary>The header of the screen (table HDR) as bsRGA takes it.</summary>
        Private Shared Sub ReadHeader(ByVal drH As DataRow, ByRef objRGA As ObjRetGoodAdv, ByRef objLogin As fnaLoginInf)
            ' A blank or unreadable DOC_DATE falls back to today, which becomes the login date in
            ' dd/MM/yyyy.
            Dim dtDoc As Date = DateOf(drH("DOC_DATE"))
            If dtDoc.Year < 1900 Then dtDoc = Today
            objLogin = New fnaLoginInf With {.CompCode = Txt(drH("COM_ID")), .LOB = Txt(drH("LOB_ID")), .LocCode = Txt(drH("LOC_ID")), _
                .LogDate = dtDoc.ToString("dd/MM/yyyy"), .LogYear = Txt(drH("YEAR_ID")), .UserId = Txt(drH("UID"))}
            ' Fields the screen does not post are fixed: IsPreGST is N and NoofCases is empty. A
            ' blank IS_VAT becomes N.
            objRGA = New ObjRetGoodAdv With {.AccId = Txt(drH("ACC_ID")), .RefNo = Txt(drH("REF_NO")), .LRNO = Txt(drH("LR_NO")), .LRDate = DateOf(drH("LR_DATE")), _
                .RGAFrieght = Num(drH("FREIGHT")), .Remarks = Txt(drH("REMARKS")), .IsPreGST = "N", .ChkISVAT = If(Txt(drH("IS_VAT")) = "", "N", Txt(drH("IS_VAT"))), _
                .CartonRefNo = Txt(drH("C_REF_NO")), .CartonNo = Txt(drH("C_NO")), .NoofCases = "", .UserId = Txt(drH("UID")), .RGAValue = Num(drH("VALUE")), _
                .DocType = Txt(drH("DOC_TYPE")), .SubDocType = Txt(drH("DOC_SUB_TYPE"))}
            ' RefDate is read only when a reference number is given; otherwise ObjRetGoodAdv keeps
            ' its own value.
            If Trim(objRGA.RefNo) <> "" Then objRGA.RefDate = DateOf(drH("REF_DATE"))
        End Sub

        Private Shared Function DateText(ByVal obj As Object) As String
            Dim dt As Date = DateOf(obj)
            ' A missing date (year below 1900 after DateOf) gives empty text instead of the zero
            ' date.
            If dt.Year < 1900 Then Return ""
            Return dt.ToString("dd/MM/yyyy")
        End Function

        ''' <summary>The screen's lines (table Details) as bsRGA saves them.</summary>
        Private Shared Function ReadLines(ByVal dtDetails As DataTable) As DataSet
            Dim ds As New DataSet
            Dim dt As DataTable = ds.Tables.Add("Lines")
            ' The order in which columns are added here is the order of the values in Rows.Add
            ' below: sixteen text columns, then seventeen numeric ones.
            For Each strCol As String In New String() {"PROD_ID", "BatchNo", "ReasonCode", "LOBID", "Batch_Item", "InvoiceID", "InvoiceNo", "InvDate", "Seq_id", "UOM", "MFGDate", _
                                                       "ExpDate", "CARTON_REF_NO", "NO_OF_CARTONS", "VAT_REIMBURSE", "Is_BillToAgency"}
                dt.Columns.Add(strCol, GetType(String))
            Next
            For Each strCol As String In New String() {"Value", "RetQty", "RetFreeQty", "InvQty", "InvFreeQty", "Mrp", "Price", "Tax", "Disc", "DiscPrice", "DISC_PER", "SP_DISC", _
                                                       "OctRate", "CGST", "SGST", "IGST", "Misc_Charge"}
                dt.Columns.Add(strCol, GetType(Double)).DefaultValue = 0.0
            Next
            For Each dr As DataRow In dtDetails.Rows
                ' Grid rows without a product, such as a blank last row, are skipped.
                If Txt(dr("PROD_ID")) = "" Then Continue For
                Dim dblTax As Double = Num(dr("TAX_RATE"))
                ' Values are positional and must match the columns above. UOM and VAT_REIMBURSE
                ' are empty, Is_BillToAgency is N, InvFreeQty is 0 and a blank BATCH_ITEM becomes
                ' Y. The tax rate is split evenly into CGST and SGST with IGST 0, so TAX_RATE 12
                ' gives 6 and 6.
                dt.Rows.Add(New Object() {Txt(dr("PROD_ID")), Txt(dr("BATCH_ID")), Txt(dr("REASON_ID")), Txt(dr("PROD_LOB_ID")), If(Txt(dr("BATCH_ITEM")) = "", "Y", Txt(dr("BATCH_ITEM"))), _
                    Txt(dr("INV_ID")), Txt(dr("INV_NO")), DateText(dr("INV_DATE")), Txt(dr("SEQ_ID")), "", DateText(dr("MFG_DATE")), DateText(dr("EXP_DATE")), _
                    Txt(dr("CARTON_REF_NO")), Txt(dr("NO_OF_CARTONS")), "", "N", _
                    Num(dr("VALUE")), Num(dr("QTY")), Num(dr("F_QTY")), Num(dr("INV_QTY")), 0, Num(dr("MRP")), Num(dr("PRICE")), dblTax, Num(dr("DISC_RATE")), _
                    Num(dr("DISC_PRICE")), Num(dr("DISC_PER")), Num(dr("SP_DISC")), Num(dr("OCT_RATE")), dblTax / 2, dblTax / 2, 0, 0})
            Next
            Return ds
        End Function

        ''' <summary>
        ''' Writes the lines of a return (SndRptRgaDocument) or request (SndRptRGARequestDocument) again
        ''' where the DOS print reads them: one row a line, the header repeated, REF_NO/REF_DATE the invoice.
        ''' </summary>
        Private Shared Sub WritePrintRows(ByVal strDocId As String, ByVal blnRequest As Boolean)
            Dim strTable As String = If(blnRequest, "SndRptRGARequestDocument", "SndRptRgaDocument")
            ' Template that turns a 10-character dd/MM/yyyy text column into yyyy-MM-dd by taking
            ' characters 7 to 10, 4 to 5 and 1 to 2. String.Format puts the column name in {0}. A
            ' value of any other length becomes NULL, since the CASE has no ELSE.
            Const ISO As String = "CASE WHEN LENGTH(R.{0}) = 10 THEN SUBSTR(R.{0}, 7, 4) || '-' || SUBSTR(R.{0}, 4, 2) || '-' || SUBSTR(R.{0}, 1, 2) END"
            Dim strCommon As String = "H.DOC_ID, H.USER_DOC_NO, H.DOC_DATE, H.COM_ID, H.LOC_ID, H.LOB_ID, A.ACC_CODE, A.ACC_NAME, A.ADD1, A.ADD2, A.CITY, A.STATE_ID, A.GSTNO, " & _
                "R.OLD_INV_NO, " & String.Format(ISO, "OLD_DATE") & ", "
            Dim strLine As String = "R.SEQ_ID, P.PROD_CODE, P.PROD_NAME, P.PACK, R.BATCH_ID, " & String.Format(ISO, "EXP_DATE") & ", R.QTY, R.PRICE, "
            Dim strFrom As String = " FROM SndRGA H JOIN SndRGADetail R ON R.DOC_ID = H.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID " & _
                "LEFT JOIN SndHoProduct P ON P.PROD_ID = R.PROD_ID LEFT JOIN SndHoReason N ON N.REASON_ID = R.REASON_ID WHERE H.DOC_ID = ?"
            ' Deleting first means a document printed again after an update holds only its current
            ' lines.
            Db.Execute("DELETE FROM " & strTable & " WHERE DOC_ID = ?", strDocId)
            If blnRequest Then
                ' The INSERT…SELECT writes one row per line and repeats the header and party
                ' columns on each. REF_NO and REF_DATE take the line's invoice number and date,
                ' and the select list must follow the insert column list position by position. A
                ' request prints the line value as AMOUNT and the header's RGA_FRC_VALUE as
                ' NET_AMT.
                Db.Execute("INSERT INTO SndRptRGARequestDocument (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, PARTY_STATE, PARTY_TIN, " & _
                    "REF_NO, REF_DATE, SR_NO, PROD_CODE, PROD_NAME, PACK, BATCH_NO, EXP_DATE, QTY, RATE, AMOUNT, REASON, NET_AMT, REMARKS) SELECT " & strCommon & strLine & _
                    "R.PROD_VALUE, N.REASON_NAME, H.RGA_FRC_VALUE, H.REMARKS" & strFrom, strDocId)
            Else
                ' A return also prints LR_NO from CUST_LR_NO and an empty transporter. Line tax is
                ' PROD_VALUE × STAX_RATE / 100 rounded to 2, so 200 at 12 gives 24. TOTAL_TAX sums
                ' that over the whole document, GROSS_AMT is RGA_FRC_VALUE and NET_AMT is gross
                ' plus total tax.
                Db.Execute("INSERT INTO SndRptRgaDocument (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, PARTY_STATE, PARTY_TIN, " & _
                    "REF_NO, REF_DATE, TRANSPORTER, LR_NO, SR_NO, PROD_CODE, PROD_NAME, PACK, BATCH_NO, EXP_DATE, QTY, RATE, TAX_AMT, AMOUNT, REASON, GROSS_AMT, TOTAL_TAX, NET_AMT, REMARKS) SELECT " & _
                    strCommon & "'', H.CUST_LR_NO, " & strLine & "ROUND(R.PROD_VALUE * R.STAX_RATE / 100, 2), R.PROD_VALUE, N.REASON_NAME, H.RGA_FRC_VALUE, " & _
                    "(SELECT ROUND(SUM(X.PROD_VALUE * X.STAX_RATE / 100), 2) FROM SndRGADetail X WHERE X.DOC_ID = H.DOC_ID), " & _
                    "H.RGA_FRC_VALUE + (SELECT ROUND(SUM(X.PROD_VALUE * X.STAX_RATE / 100), 2) FROM SndRGADetail X WHERE X.DOC_ID = H.DOC_ID), H.REMARKS" & strFrom, strDocId)
            End If
        End Sub

        ''' <summary>
        ''' Saves a new return (tables HDR and Details) through bsRGA.InsertRGA: SndRGA/SndRGADetail,
        ''' the 'RG' document and the stock of saleable lines. Returns the message the screen shows.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsInfo As DataSet) As String
            Return Save(dsInfo, False)
        End Function

        ''' <summary>Saves a new return request (pending HO approval, no stock) through bsRGA.InsertRGARequest.</summary>
        Public Function CmdSaveRequest_Click(ByVal dsInfo As DataSet) As String
            Return Save(dsInfo, True)
        End Function

        ''' <summary>
        ''' Shared by both save buttons. Failures come back as a message string instead of an
        ''' exception, so the screen always gets text to show.
        ''' </summary>
        Private Function Save(ByVal dsInfo As DataSet, ByVal blnRequest As Boolean) As String
            Try
                Dim drH As DataRow = dsInfo.Tables("HDR").Rows(0)
                Dim objRGA As ObjRetGoodAdv = Nothing, objLogin As fnaLoginInf = Nothing
                ReadHeader(drH, objRGA, objLogin)
                Dim dsLines As DataSet = ReadLines(dsInfo.Tables("Details"))
                ' Nothing is written when no line has a product.
                If dsLines.Tables(0).Rows.Count = 0 Then Return "Enter Product Details"
                Dim strRetNo As String = "", strDocId As String
                Dim objBs As New bsRGA
                If blnRequest Then
                    ' Both bsRGA calls return the new DOC_ID, and the number shown to the user is
                    ' whatever they leave in strRetNo.
                    strDocId = objBs.InsertRGARequest(dsLines, objRGA, objLogin, strRetNo, Txt(drH("CURRENCY")), Txt(drH("EXCHNG_RATE")), Nothing)
                Else
                    strDocId = objBs.InsertRGA(dsLines, objRGA, objLogin, strRetNo, Txt(drH("CURRENCY")), Txt(drH("EXCHNG_RATE")))
                End If
                ' The flag is set after bsRGA has written the row, and any value other than Y is
                ' stored as N.
                Db.Execute("UPDATE SndRGA SET CST_REIMBURSEMENT = ? WHERE DOC_ID = ?", If(Txt(drH("CST_REIMBURSEMENT")) = "Y", "Y", "N"), strDocId)
                ' The print copy is built last, from the rows just saved.
                WritePrintRows(strDocId, blnRequest)
                If blnRequest Then Return "RGA Request No. " & strRetNo & " Saved and Sent for HO Approval."
                Return "RGA No. " & strRetNo & " Saved."
            Catch ex As Exception
                Return "RGA not saved: " & ex.Message
            End Try
        End Function

        ''' <summary>Rewrites a request still pending approval (tables HDR, DOC_ID the request, and Details) through bsRGA.UpdateRGARequest.</summary>
        Public Function UpdateRequest_Click(ByVal dsInfo As DataSet) As String
            Try
                Dim drH As DataRow = dsInfo.Tables("HDR").Rows(0)
                Dim objRGA As ObjRetGoodAdv = Nothing, objLogin As fnaLoginInf = Nothing
                ReadHeader(drH, objRGA, objLogin)
                Dim strDocId As String = Txt(drH("DOC_ID"))
                Dim dsLines As DataSet = ReadLines(dsInfo.Tables("Details"))
                If dsLines.Tables(0).Rows.Count = 0 Then Return "Enter Product Details"
                ' A non-empty result from bsRGA is an error message, and it ends the update before
                ' the flag and print rows are touched.
                Dim strErr As String = New bsRGA().UpdateRGARequest(dsLines, objRGA, objLogin, strDocId, Nothing)
                If strErr <> "" Then Return strErr
                Db.Execute("UPDATE SndRGA SET CST_REIMBURSEMENT = ? WHERE DOC_ID = ?", If(Txt(drH("CST_REIMBURSEMENT")) = "Y", "Y", "N"), strDocId)
                WritePrintRows(strDocId, True)
                ' The number in the message is the header's DOC_NO as posted, not one read back
                ' from the database.
                Return "RGA Request No. " & Txt(drH("DOC_NO")) & " Updated."
            Catch ex As Exception
                Return "RGA Request not updated: " & ex.Message
            End Try
        End Function

        ''' <summary>Cancels a pending request (table HDR, DOC_ID the request) through bsRGA.DeleteRGARequest.</summary>
        Public Function CmdDeleteRequest_Click(ByVal dsInfo As DataSet) As String
            Try
                Dim drH As DataRow = dsInfo.Tables("HDR").Rows(0)
                Dim strDocId As String = Txt(drH("DOC_ID"))
                ' Only an active request (OA with STATUS Y) is found; a return or a cancelled
                ' request reads as Nothing.
                Dim obj As Object = Db.Scalar("SELECT APPROVAL_STATUS FROM SndRGA WHERE DOC_ID = ? AND DOC_SUB_TYPE = 'OA' AND STATUS = 'Y'", strDocId)
                If obj Is Nothing Then Return "RGA Request not found or already cancelled."
                ' Any status other than N, a null one included, means HO has acted, so cancelling
                ' is refused.
                If Txt(obj) <> "N" Then Return "This RGA Request is already processed by HO, it can't be cancelled."
                Call New bsRGA().DeleteRGARequest(strDocId, Txt(drH("UID")), Txt(drH("SYS_IP")), Txt(drH("SYS_NAME")))
                ' The request's print rows are deleted as well, after bsRGA has cancelled it.
                Db.Execute("DELETE FROM SndRptRGARequestDocument WHERE DOC_ID = ?", strDocId)
                Return "RGA Request No. " & Txt(drH("DOC_NO")) & " Cancelled."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns (or requests, ISREQUEST TRUE) of the location (input row COM_ID, LOB_ID, LOC_ID,
        ''' FILTER, ISREQUEST). FILTER is the screen's own "AND …" on SndDocument (the return's own
        ''' row) and SndRGA; its MM/dd/yyyy dates are compared as dates.
        ''' </summary>
        Public Function CmdFind_Click(ByVal dsInput As DataSet) As DataSet
            Try
                Dim dr As DataRow = dsInput.Tables(0).Rows(0)
                Dim strFilter As String = Txt(dr("FILTER"))
                ' Any SndDocument or SndRGA column whose name ends in DATE is wrapped in DATE(),
                ' so stored timestamps compare by day.
                strFilter = System.Text.RegularExpressions.Regex.Replace(strFilter, "\b(SndDocument|SndRGA)\.(\w*DATE)\b", "DATE($1.$2)")
                ' Quoted month/day/year literals are rewritten to yyyy-MM-dd with two-digit month
                ' and day. Month 3 and day 7 become yyyy-03-07, which then compares correctly
                ' against the DATE() values.
                strFilter = System.Text.RegularExpressions.Regex.Replace(strFilter, "'(\d{1,2})/(\d{1,2})/(\d{4})'", _
                    Function(m) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & "'")
                ' SndDocument is an alias of SndRGA joined to itself on DOC_ID, so filter text
                ' written for SndDocument reads the same return row. RGA_NO and RGA_DATE come from
                ' the first active return made from the request through REQUEST_ID. The sub-type
                ' is OA when ISREQUEST reads TRUE in any letter case, else RG. LOB_ID fills both
                ' placeholders of the team condition.
                Return Db.GetDataSet("RGA", "SELECT SndRGA.DOC_ID, SndRGA.DOC_NO, SndRGA.USER_DOC_NO, SndRGA.DOC_DATE, SndRGA.ACC_ID, IFNULL(A.ACC_CODE, '') AS ACC_CODE, " & _
                    "IFNULL(A.ACC_NAME, '') AS ACC_NAME, IFNULL(A.ACC_NAME, '') || ' - ' || IFNULL(A.CITY, '') AS ACC_NAME_CITY, IFNULL(SndRGA.REF_NO, '') AS REF_NO, SndRGA.REF_DATE, " & _
                    "IFNULL(SndRGA.CUST_LR_NO, '') AS CUST_LR_NO, SndRGA.CUST_LR_DATE, IFNULL(SndRGA.REMARKS, '') AS REMARKS, IFNULL(SndRGA.RGA_FRC_VALUE, 0) AS RGA_FRC_VALUE, " & _
                    "IFNULL(SndRGA.STATUS, 'Y') AS STATUS, IFNULL(SndRGA.CN_DOC_ID, '') AS CN_DOC_ID, IFNULL(SndRGA.FRIEGHT, 0) AS FRIEGHT, IFNULL(SndRGA.CARTON_REF_NO, '') AS CARTON_REF_NO, " & _
                    "IFNULL(SndRGA.NO_OF_CARTONS, '') AS NO_OF_CARTONS, IFNULL(SndRGA.IS_CONVERTED, 'N') AS IS_CONVERTED, IFNULL(SndRGA.ADJ_STATUS, 'N') AS ADJ_STATUS, " & _
                    "IFNULL(SndRGA.APPROVAL_STATUS, 'Y') AS APPROVAL_STATUS, IFNULL(SndRGA.CST_REIMBURSEMENT, 'N') AS CST_REIMBURSEMENT, " & _
                    "(SELECT X.USER_DOC_NO FROM SndRGA X WHERE X.REQUEST_ID = SndRGA.DOC_ID AND X.STATUS = 'Y' LIMIT 1) AS RGA_NO, " & _
                    "(SELECT X.DOC_DATE FROM SndRGA X WHERE X.REQUEST_ID = SndRGA.DOC_ID AND X.STATUS = 'Y' LIMIT 1) AS RGA_DATE, 'N' AS Print " & _
                    "FROM SndRGA JOIN SndRGA SndDocument ON SndDocument.DOC_ID = SndRGA.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = SndRGA.ACC_ID " & _
                    "WHERE SndRGA.COM_ID = ? AND SndRGA.LOC_ID = ? AND (SndRGA.LOB_ID = ? OR SndRGA.COM_ID = ?) AND SndRGA.DOC_SUB_TYPE = ? " & strFilter & _
                    " ORDER BY SndRGA.DOC_NO", Txt(dr("COM_ID")), Txt(dr("LOC_ID")), Txt(dr("LOB_ID")), Txt(dr("LOB_ID")), If(UCase(Txt(dr("ISREQUEST"))) = "TRUE", "OA", "RG"))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The lines of a return or request as the screen's grid shows them (table RGADetails) and,
        ''' for a request, the returns made from it (table RequestRGA: USER_DOC_NO).
        ''' </summary>
        Public Function dgrdFind_DoubleClick(ByVal strDocId As Object, ByVal blnRequest As Boolean) As DataSet
            Try
                ' Several columns appear again under screen names: PRICE also as RATE, LOB_ID also
                ' as PROD_LOB_ID, and DISC_PER as CASH_DISC. Dates and ids default to empty text
                ' and UPDATE_STOCK to N.
                Dim ds As DataSet = Db.GetDataSet("RGADetails", "SELECT R.PROD_ID, IFNULL(P.PROD_CODE, '') AS PROD_CODE, IFNULL(P.PROD_NAME, '') AS PROD_NAME, IFNULL(P.UCP, 'N') AS UCP, " & _
                    "IFNULL(L.LOB_NAME, '') AS LOB_NAME, IFNULL(R.BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(P.PROD_NEAR_EXP_MONTH, 0) AS PROD_NEAR_EXP_MONTH, R.BATCH_ID, " & _
                    "IFNULL(R.MFG_DATE, '') AS MFG_DATE, IFNULL(R.EXP_DATE, '') AS EXP_DATE, IFNULL(R.MAIN_ID, '') AS MAIN_ID, IFNULL(R.OLD_INV_NO, '') AS OLD_INV_NO, " & _
                    "IFNULL(R.OLD_DATE, '') AS OLD_DATE, IFNULL(R.INV_SEQ_ID, '') AS MAIN_SEQ, R.SEQ_ID, IFNULL(R.LOB_ID, '') AS LOB_ID, IFNULL(R.LOB_ID, '') AS PROD_LOB_ID, " & _
                    "R.INV_QTY, R.INV_FQTY, R.QTY, R.FQTY, R.MRP, R.PRICE, R.PRICE AS RATE, R.DISC_RATE, R.DISC_PRICE, R.STAX_RATE, R.DISC_PER AS CASH_DISC, R.SP_DISC, R.OCT_RATE, " & _
                    "R.PROD_VALUE, IFNULL(R.CARTON_REF_NO, '') AS CARTON_REF_NO, IFNULL(R.NO_OF_CARTONS, '') AS NO_OF_CARTONS, IFNULL(N.REASON_NAME, '') AS REASON_NAME, " & _
                    "IFNULL(R.REASON_ID, '') AS REASON_ID, IFNULL(R.UPDATE_STOCK, 'N') AS UPDATE_STOCK " & _
                    "FROM SndRGADetail R LEFT JOIN SndHoProduct P ON P.PROD_ID = R.PROD_ID LEFT JOIN SndHoLob L ON L.LOB_ID = R.LOB_ID " & _
                    "LEFT JOIN SndHoReason N ON N.REASON_ID = R.REASON_ID WHERE R.DOC_ID = ? ORDER BY R.SEQ_ID", Txt(strDocId))
                ' This query runs whatever blnRequest is. When no active return points to the
                ' document through REQUEST_ID, the table stays empty.
                Db.Fill(ds, "RequestRGA", "SELECT USER_DOC_NO FROM SndRGA WHERE REQUEST_ID = ? AND STATUS = 'Y' ORDER BY DOC_NO", Txt(strDocId))
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

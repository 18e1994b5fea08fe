' Serves the sales-return screen: lookups of customers, reasons and the invoices a batch was sold
' on, then saving, editing, finding and cancelling returns and pending requests. Saving goes
' through SaveReturn, which numbers a new document and writes the SndRGA header and SndRGADetail
' lines in one transaction. For a return, though not for a request, it also writes the SndDocument
' row, its SndDocDetail lines and stock movements chosen by each line's reason. Edits and
' cancellations call ReverseStock first, so the stock a return brought in goes out again before
' its lines are replaced or it is cancelled. Scanned documents of requests are written after the
' save commits, outside its transaction.
Imports BusServices.WsRetGoodAdv

''' <summary>
''' Sales returns (RGA) and RGA requests: the customer's invoices a batch can come back against,
''' saving, finding, reversing and cancelling returns, and the checks the return screen asks for.
''' Header in SndRGA, lines in SndRGADetail; an RGA is also a SndDocument row (DOC_TYPE 'RG') with
''' its lines in SndDocDetail, and its saleable lines take the stock back (SndStockLedger, SndBatch).
''' </summary>
Partial Public Class bsRGA

    ''' <summary>
    ''' SndRGA is aliased as SndDocument, so the column names and the screen's filter text written
    ''' for SndDocument apply to the RGA header. CmdFind_Click appends its WHERE clause straight
    ''' after the trailing space.
    ''' </summary>
    Private Const FIND_SQL As String = "SELECT SndDocument.DOC_ID, SndDocument.DOC_NO, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, " & _
        "IFNULL(SndDocument.REF_NO, '') AS REF_NO, SndDocument.REF_DATE, IFNULL(SndDocument.CUST_LR_NO, '') AS CUST_LR_NO, SndDocument.CUST_LR_DATE, " & _
        "SndDocument.ACC_ID, A.ACC_NAME, A.ACC_NAME || ' - ' || IFNULL(A.CITY, '') AS ACC_NAME_CITY, IFNULL(SndDocument.REMARKS, '') AS REMARKS, " & _
        "SndDocument.RGA_FRC_VALUE, IFNULL(SndDocument.CN_DOC_ID, '') AS CN_DOC_ID, SndDocument.STATUS, SndDocument.APPROVAL_STATUS, " & _
        "IFNULL(SndDocument.ADJ_STATUS, 'N') AS ADJ_STATUS, IFNULL(SndDocument.IS_CONVERTED, 'N') AS IS_CONVERTED, SndDocument.FRIEGHT, " & _
        "SndDocument.IS_PRE_GST, SndDocument.CARTON_REF_NO, SndDocument.NO_OF_CARTONS, SndDocument.NO_OF_CASES, SndDocument.RECEIVED_DATE " & _
        "FROM SndRGA SndDocument LEFT JOIN SndAccounts A ON A.ACC_ID = SndDocument.ACC_ID "

    ''' <summary>
    ''' A date counts as filled only after 1900: both the default Date (year 1) and 01/01/1900 read
    ''' as "not entered" in the find criteria.
    ''' </summary>
    Private Shared Function IsSet(ByVal dt As Date) As Boolean
        Return dt.Year > 1900
    End Function

    ''' <summary>The customers (active debtors) the returns are taken from: table ACCOUNT.</summary>
    Public Function GetAccMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            ' IFNULL(COM_ID, ?) = ? lets accounts with no company show for every company, while
            ' accounts of another company stay out. Debtors with a null ACTIVE count as active,
            ' and a missing TAX_BASE reads as 'L'.
            Return Db.GetDataSet("ACCOUNT", "SELECT ACC_NAME, ACC_ID, IFNULL(TAX_BASE, 'L') AS TAX_BASE, IFNULL(CUST_TYPE_ID, 0) AS CUST_TYPE_ID, ACC_CODE, " & _
                "ACC_NAME || ' - ' || IFNULL(CITY, '') AS ACC_NAME_CITY FROM SndAccounts WHERE ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' " & _
                "AND IFNULL(COM_ID, ?) = ? ORDER BY ACC_NAME", strCompId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Runs the screen's own query on the reasons or the approval matrix: table Reason.</summary>
    Public Function OpenReasons(ByVal strSql As String) As DataSet
        Try
            ' The SQL comes from the screen and runs as given; the only thing this method fixes is
            ' the table name Reason.
            Return Db.GetDataSet("Reason", strSql)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The customer's invoices (SndDocument DOC_TYPE 'IN', lines in SndDocDetail) holding the product
    ''' batch: table Distri, one row an invoice line, less what earlier returns took back (table
    ''' RGAQTYDetails). dsAccPop gets the batch's rates (BatchRate, the rate column named strDocs),
    ''' dsProdPop the product's tax and unit.
    ''' </summary>
    Public Function CmdViewClick(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal strLobId As String, ByVal strProdId As String, _
                                 ByVal strBatchId As String, ByVal strLoginDate As String, ByVal strLocState As String, ByRef dsAccPop As DataSet, ByRef dsProdPop As DataSet, _
                                 ByRef strDocs As String, ByRef strErrorMessage As String, ByVal strIsPreGST As String) As DataSet
        Try
            ' The message is cleared first, so a caller can treat a non-empty strErrorMessage as
            ' the only failure signal besides an exception.
            strErrorMessage = ""
            ' When the batch is unknown at the location, the method stops with an empty DataSet.
            ' In that case dsAccPop, dsProdPop and strDocs are left as the caller passed them.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProdId, strBatchId)) = 0 Then
                strErrorMessage = "Batch " & strBatchId & " does not exist for the product."
                Return New DataSet
            End If
            ' Each row is one invoice line, newest invoice first. OUT_QTY counts free goods too:
            ' 20 billed plus 2 free gives 22. MRP takes the line's MRP when it is non-zero, else
            ' the batch rate's MRP, else the line rate. Invoices with STATUS 'C' are left out, and
            ' a null status reads as 'A'.
            Dim ds As DataSet = Db.GetDataSet("Distri", "SELECT D.DOC_ID, D.DOC_NO, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, IFNULL(D.LOB_ID, '') AS LOB_ID, " & _
                "CAST(L.LINE_NO AS TEXT) AS SEQ_ID, L.QTY + IFNULL(L.FREE_QTY, 0) AS OUT_QTY, IFNULL(L.FREE_QTY, 0) AS FREE_QTY, L.RATE, IFNULL(L.TAX_PER, 0) AS TAX_RATE, " & _
                "0 AS DISC_RATE, L.RATE AS DISC_PRICE, COALESCE(NULLIF(L.MRP, 0), R.MRP, L.RATE) AS MRP, 0 AS SP_DISC, IFNULL(L.DISC_PER, 0) AS DISC_PER, " & _
                "IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, 0 AS OCT_RATE, B.MFG_DATE, B.EXP_DATE, D.DOC_ID AS MAIN_ID " & _
                "FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                "LEFT JOIN SndBatch B ON B.LOC_ID = D.LOC_ID AND B.PROD_ID = L.PROD_ID AND B.BATCH_ID = L.BATCH_ID " & _
                "LEFT JOIN SndBatchRate R ON R.LOC_ID = D.LOC_ID AND R.PROD_ID = L.PROD_ID AND R.BATCH_ID = L.BATCH_ID " & _
                "WHERE D.DOC_TYPE = 'IN' AND D.COM_ID = ? AND D.LOC_ID = ? AND D.ACC_ID = ? AND L.PROD_ID = ? AND L.BATCH_ID = ? AND IFNULL(D.STATUS, 'A') <> 'C' " & _
                "GROUP BY D.DOC_ID, L.LINE_NO ORDER BY D.DOC_DATE DESC, D.DOC_NO DESC", strCompId, strLocId, strAccId, strProdId, strBatchId)
            ' What earlier (active) returns and pending requests took back from each invoice.
            Db.Fill(ds, "RGAQTYDetails", "SELECT R.MAIN_ID, SUM(R.QTY) AS QTY, SUM(R.FQTY) AS FQTY FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID " & _
                "WHERE H.STATUS = 'Y' AND (H.DOC_SUB_TYPE = 'RG' OR H.APPROVAL_STATUS = 'N') AND R.PROD_ID = ? AND R.BATCH_ID = ? AND H.ACC_ID = ? GROUP BY R.MAIN_ID", _
                strProdId, strBatchId, strAccId)
            ' strDocs names the column of BatchRate that holds the rate the screen should use.
            strDocs = "NRP"
            ' LIMIT 1 keeps at most one rate row, so the screen reads row 0 when the batch has any
            ' rate.
            dsAccPop = Db.GetDataSet("BatchRate", "SELECT R.LOC_ID AS Loc_id, R.PROD_ID AS Prod_id, R.MRP, IFNULL(R.NRP, 0) AS NRP, R.BATCH_ID AS Batch_id, B.MFG_DATE, B.EXP_DATE " & _
                "FROM SndBatchRate R LEFT JOIN SndBatch B ON B.LOC_ID = R.LOC_ID AND B.PROD_ID = R.PROD_ID AND B.BATCH_ID = R.BATCH_ID " & _
                "WHERE R.LOC_ID = ? AND R.PROD_ID = ? AND R.BATCH_ID = ? LIMIT 1", strLocId, strProdId, strBatchId)
            ' The tax is the first SndHoProductTax row of the product at the location, or 0 when
            ' there is none.
            dsProdPop = Db.GetDataSet("ProdTax", "SELECT P.PROD_ID AS Prod_id, IFNULL((SELECT T.TAX_PER FROM SndHoProductTax T WHERE T.PROD_ID = P.PROD_ID AND T.LOC_ID = ? LIMIT 1), 0) AS OldSalesTax, " & _
                "IFNULL(P.UOM, '') AS UOM FROM SndHoProduct P WHERE P.PROD_ID = ?", strLocId, strProdId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The latest LR date of the returns of a batch (01/01/1900 when none).</summary>
    Public Function GetMaxLRDate(ByVal strBatchNo As String) As Date
        Try
            ' Cancelled returns (STATUS other than 'Y') are left out; the batch is matched across
            ' every location and customer.
            Dim obj As Object = Db.Scalar("SELECT MAX(H.CUST_LR_DATE) FROM SndRGA H JOIN SndRGADetail R ON R.DOC_ID = H.DOC_ID WHERE R.BATCH_ID = ? AND H.STATUS = 'Y'", strBatchNo)
            ' MAX over no rows gives NULL, which is turned into the 01/01/1900 value the summary
            ' promises.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return CDate("01/01/1900")
            Return CDate(obj)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Invoices where the product went out under a near expiry allocation (none are recorded).</summary>
    Public Function OpenInvoices(ByVal strInvoiceNo As String, ByVal strProdId As String) As DataSet
        Try
            Return Db.GetDataSet("Invoice", "SELECT D.DOC_ID FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID WHERE D.DOC_TYPE = 'IN' AND D.USER_DOC_NO = ? AND L.PROD_ID = ? AND 1 = 0", strInvoiceNo, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Active returns that already referenced the invoice for the reason, product and batch.</summary>
    Public Function GetInTransitRga(ByVal strInvoiceNo As String, ByVal strReasonId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
        Try
            ' Only saved returns (sub type RG) that are still active count; pending requests do
            ' not.
            Return Db.GetDataSet("RGA", "SELECT R.DOC_ID FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID WHERE H.STATUS = 'Y' AND H.DOC_SUB_TYPE = 'RG' " & _
                "AND R.OLD_INV_NO = ? AND R.REASON_ID = ? AND R.PROD_ID = ? AND R.BATCH_ID = ?", strInvoiceNo, strReasonId, strProdId, strBatchId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when another pending request (not strReqNo) holds the invoice, product and batch.</summary>
    Public Function CheckRequestExists(ByVal strInvoiceId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strReqNo As String) As Boolean
        Try
            ' Requests are the sub type OA rows with approval 'N' that are still active. Excluding
            ' strReqNo keeps a request that is being edited from counting itself. A Nothing
            ' invoice id or request number becomes "", which matches lines with no MAIN_ID.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID WHERE H.DOC_SUB_TYPE = 'OA' AND H.STATUS = 'Y' " & _
                "AND H.APPROVAL_STATUS = 'N' AND IFNULL(R.MAIN_ID, '') = ? AND R.PROD_ID = ? AND R.BATCH_ID = ? AND H.DOC_ID <> ?", _
                If(strInvoiceId, ""), strProdId, strBatchId, If(strReqNo, ""))) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns (or requests) matching the filled criteria; Nothing when none. strSql is the screen's
    ''' own extra filter on SndDocument.DOC_DATE (its MM/dd/yyyy dates are read as dates).
    ''' </summary>
    Public Function CmdFind_Click(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strDocType As String, ByVal strSubType As String, _
                                  ByVal strRGANo As String, ByVal dtRGADate As Date, ByVal strAccId As String, ByVal strRefNo As String, ByVal dtRefDate As Date, _
                                  ByVal dblAmount As Double, ByVal dtReturned As Date, ByVal strRemarks As String, ByVal strLRNo As String, ByVal dtLRDate As Date, _
                                  ByVal dblFreight As Double, ByVal strSql As String, ByVal blnRequest As Boolean) As DataSet
        Try
            ' The first four parameters are fixed; every criterion below appends its SQL and its
            ' values in the same order as its ? marks, so the two must stay in step.
            Dim strWhere As String = "WHERE SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND SndDocument.LOB_ID = ? AND SndDocument.DOC_SUB_TYPE = ? "
            Dim lst As New ArrayList From {strCompId, strLocId, strLobId, If(blnRequest, "OA", "RG")}
            ' A return number matches either part of USER_DOC_NO or exactly the numeric DOC_NO, so
            ' the same text goes in twice.
            If Trim(strRGANo) <> "" Then strWhere &= "AND (SndDocument.USER_DOC_NO LIKE ? OR CAST(SndDocument.DOC_NO AS TEXT) = ?) " : lst.Add("%" & Trim(strRGANo) & "%") : lst.Add(Trim(strRGANo))
            ' Both sides go through DATE(), so a stored time of day does not stop an exact day
            ' match.
            If IsSet(dtRGADate) Then strWhere &= "AND DATE(SndDocument.DOC_DATE) = DATE(?) " : lst.Add(dtRGADate.Date)
            If Trim(strAccId) <> "" Then strWhere &= "AND SndDocument.ACC_ID = ? " : lst.Add(strAccId)
            If Trim(strRefNo) <> "" Then strWhere &= "AND SndDocument.REF_NO LIKE ? " : lst.Add("%" & Trim(strRefNo) & "%")
            If IsSet(dtRefDate) Then strWhere &= "AND DATE(SndDocument.REF_DATE) = DATE(?) " : lst.Add(dtRefDate.Date)
            If Trim(strLRNo) <> "" Then strWhere &= "AND SndDocument.CUST_LR_NO LIKE ? " : lst.Add("%" & Trim(strLRNo) & "%")
            If Trim(strRemarks) <> "" Then strWhere &= "AND SndDocument.REMARKS LIKE ? " : lst.Add("%" & Trim(strRemarks) & "%")
            If Trim(strSql) <> "" Then
                ' The screen's filter compares SndDocument.DOC_DATE with quoted m/d/yyyy literals.
                ' DOC_DATE is wrapped in DATE() and each literal is rewritten as 'yyyy-MM-dd' with
                ' two-digit month and day, so a literal with month 3 and day 7 becomes
                ' 'yyyy-03-07', which compares as text with DATE().
                strWhere &= System.Text.RegularExpressions.Regex.Replace(strSql.Replace("SndDocument.DOC_DATE", "DATE(SndDocument.DOC_DATE)"), "'(\d{1,2})/(\d{1,2})/(\d{4})'", _
                    Function(m) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & "'") & " "
            End If
            Dim ds As DataSet = Db.GetDataSet("RGA", FIND_SQL & strWhere & "ORDER BY SndDocument.DOC_NO", lst.ToArray())
            ' Callers get Nothing, not an empty table, when nothing matches and must check for it.
            If ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The lines of a return (or request) as the screen's grid shows them: table RGADetails.</summary>
    Public Function GetOpenRGADetials(ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByVal blnRequest As Boolean) As DataSet
        Try
            ' Lines are looked up by objRGA.COM_DOC_ID alone; objLogin and blnRequest do not
            ' narrow the query. Column aliases carry the grid's own names and casing.
            Return Db.GetDataSet("RGADetails", "SELECT R.PROD_ID AS Prod_id, P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_name, IFNULL(R.BATCH_ITEM, 'Y') AS Batch_Item, " & _
                "IFNULL(R.LOB_ID, '') AS TeamID, R.BATCH_ID AS Batch_Id, R.EXP_DATE AS Exp_date, IFNULL(R.OLD_DATE, '') AS old_date, " & _
                "STRFTIME('%d/%m/%Y', H.DOC_DATE) AS doc_date, IFNULL(R.OLD_INV_NO, '') AS old_inv_no, IFNULL(R.MAIN_ID, '') AS main_id, R.INV_QTY AS inv_qty, " & _
                "R.FQTY, R.MRP, R.PRICE AS Price, IFNULL(N.REASON_NAME, '') AS Reason_name, IFNULL(R.REASON_ID, '') AS Reason_id, R.QTY AS Qty, " & _
                "IFNULL(R.INV_SEQ_ID, '') AS seq_id, R.STAX_RATE, IFNULL(R.UOM, '') AS UOM, R.PROD_VALUE, R.OCT_RATE, R.DISC_RATE AS Disc_Rate, " & _
                "R.DISC_PRICE AS Disc_price, R.DISC_PER, R.SP_DISC, R.CARTON_REF_NO, R.NO_OF_CARTONS, R.CGST, R.SGST, R.IGST, R.MISC_CHARGE AS Misc_Charge, " & _
                "H.APPROVAL_STATUS, H.ADJ_STATUS, IFNULL(R.UPDATE_STOCK, 'N') AS Update_Stock " & _
                "FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = R.PROD_ID " & _
                "LEFT JOIN SndHoReason N ON N.REASON_ID = R.REASON_ID WHERE R.DOC_ID = ? ORDER BY R.SEQ_ID", objRGA.COM_DOC_ID)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves a new RGA: its header, lines, document, and the stock of its saleable lines. Returns its id; strRetNo its number.</summary>
    Public Function InsertRGA(ByVal ds As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByRef strRetNo As String, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            ' InsertRGA and InsertRGARequest always clear strRetNo on failure, so a caller never
            ' shows a number that was not saved.
            Return SaveReturn(ds, objRGA, objLogin, "", False, strRetNo)
        Catch ex As Exception
            strRetNo = ""
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves a new RGA request (pending HO approval, no stock). Returns its id; strRetNo its number.</summary>
    Public Function InsertRGARequest(ByVal ds As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByRef strRetNo As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal objScanDoc() As Object) As String
        Try
            ' The scanned documents are stored only after SaveReturn has committed. A failure
            ' there still reports an error even though the request itself is saved.
            Dim strId As String = SaveReturn(ds, objRGA, objLogin, "", True, strRetNo)
            SaveScanDocs(strId, objScanDoc)
            Return strId
        Catch ex As Exception
            strRetNo = ""
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Rewrites an RGA not yet converted to a credit note. Returns "" or the reason it can't.</summary>
    Public Function UpdateRGA(ByVal ds As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByVal strDocId As String) As String
        Try
            ' A return that has a credit note, is marked converted or is adjusted is refused
            ' before anything is written.
            If IsRGAConverted(strDocId) Then Return "This RGA is already converted to Credit Note, it can't be edited."
            SaveReturn(ds, objRGA, objLogin, strDocId, False, "")
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>Rewrites a request still pending approval. Returns "" or the reason it can't.</summary>
    Public Function UpdateRGARequest(ByVal ds As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByVal strDocId As String, ByVal objScanDoc() As Object) As String
        Try
            ' Editing is allowed only while HO has not acted, i.e. while APPROVAL_STATUS is still
            ' 'N'. A missing row yields Nothing and its own message.
            Dim obj As Object = Db.Scalar("SELECT APPROVAL_STATUS FROM SndRGA WHERE DOC_ID = ?", strDocId)
            If obj Is Nothing Then Return "RGA Request not found."
            If CStr(obj) <> "N" Then Return "This RGA Request is already processed by HO, it can't be edited."
            ' An empty strRetNo is passed because an existing request keeps its number.
            SaveReturn(ds, objRGA, objLogin, strDocId, True, "")
            SaveScanDocs(strDocId, objScanDoc)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Shared Sub SaveScanDocs(ByVal strDocId As String, ByVal objScanDoc() As Object)
        ' A Nothing array leaves the stored documents untouched; any array, even an empty one,
        ' replaces them all.
        If objScanDoc Is Nothing Then Exit Sub
        ' Old documents are deleted first and the list is written again, so SR_NO follows the
        ' array's positions.
        Db.Execute("DELETE FROM SndRGAScanDoc WHERE DOC_ID = ?", strDocId)
        For i As Integer = 0 To objScanDoc.Length - 1
            ' Empty slots are skipped but still use up a position, so SR_NO can have gaps.
            If objScanDoc(i) Is Nothing Then Continue For
            Dim strName As String = "", bytData As Byte() = Nothing
            If TypeOf objScanDoc(i) Is String Then
                strName = CStr(objScanDoc(i))
                ' A string is a file path; when the file does not exist, the row keeps the name
                ' with no data.
                If IO.File.Exists(strName) Then bytData = IO.File.ReadAllBytes(strName)
            ElseIf TypeOf objScanDoc(i) Is Byte() Then
                ' Raw bytes come with no path, so their FILE_NAME is stored as "".
                bytData = CType(objScanDoc(i), Byte())
            End If
            ' SR_NO is the array position plus one. Entries of any other type still get a row,
            ' with no name and no data.
            Db.Execute("INSERT INTO SndRGAScanDoc (DOC_ID, SR_NO, FILE_NAME, FILE_DATA) VALUES (?, ?, ?, ?)", strDocId, i + 1, IO.Path.GetFileName(strName), bytData)
        Next
    End Sub

    Private Shared Function Num(ByVal obj As Object) As Double
        ' Nothing and DBNull count as 0. Val reads the leading number of the text, so "12.5kg"
        ' gives 12.5 and non-numeric text gives 0.
        If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
        Return Val(obj.ToString())
    End Function

    Private Shared Function Txt(ByVal obj As Object) As String
        ' Nothing and DBNull become "", so the inserts below never receive a null from a missing
        ' cell.
        If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
        Return obj.ToString()
    End Function

    ''' <summary>
    ''' Writes a return or request (new when strDocId is empty, else replaces its lines). An RGA also
    ''' gets its SndDocument / SndDocDetail rows and, for saleable reasons, its stock back.
    ''' </summary>
    Private Shared Function SaveReturn(ByVal ds As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal objLogin As fnaLoginInf, ByVal strDocId As String, ByVal blnRequest As Boolean, ByRef strRetNo As String) As String
        ' Every return or request is dated on the login date, both when it is created and when it
        ' is rewritten.
        Dim dtDate As Date = bsBilling.LoginDate(objLogin.LogDate)
        Dim strSub As String = If(blnRequest, "OA", "RG")
        Dim dblValue As Double = 0
        ' The document value is the sum of the lines' Value cells, taken before the transaction.
        ' It is stored as SndDocument.DOC_AMT and as the header's RGA_FRC_VALUE.
        For Each dr As DataRow In ds.Tables(0).Rows
            dblValue += Num(dr("Value"))
        Next
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                If strDocId = "" Then
                    ' The next number is the highest DOC_NO of the company, location and sub type
                    ' plus one, read on the open transaction, so returns and requests are numbered
                    ' separately.
                    Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndRGA WHERE COM_ID = ? AND LOC_ID = ? AND DOC_SUB_TYPE = ?", objLogin.CompCode, objLogin.LocCode, strSub))
                    ' With number 7 the id is the location code, "RGA" (or "RQN"), "-", the team
                    ' and "-000007", and the user number is "RGA/000007".
                    strDocId = objLogin.LocCode & If(blnRequest, "RQN", "RGA") & "-" & objLogin.LOB & "-" & Format(intNo, "000000")
                    strRetNo = If(blnRequest, "RQN/", "RGA/") & Format(intNo, "000000")
                    ' Only the keys and the approval state go in here; every other header field is
                    ' set by the shared UPDATE below, for new and edited documents alike.
                    Db.Execute(cn, "INSERT INTO SndRGA (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, APPROVAL_STATUS, USER_ID, LOG_DATE) " & _
                        "VALUES (?, ?, ?, ?, 'RGAN', ?, ?, ?, ?, ?, ?, ?, ?)", strDocId, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strSub, intNo, strRetNo, dtDate, objRGA.AccId, _
                        If(blnRequest, "N", "Y"), objLogin.UserId, Now)
                    If Not blnRequest Then
                        ' Only a return gets a SndDocument row, which carries the id, number and
                        ' date of its SndRGA header. A request has none until it is converted.
                        Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, ORDER_NO, ORDER_DATE, REMARKS, STATUS, CREATED_BY, CREATED_DATE) " & _
                            "VALUES (?, ?, ?, ?, 'RG', 'RGAN', ?, ?, ?, ?, ?, ?, ?, ?, 'A', ?, ?)", strDocId, objLogin.CompCode, objLogin.LocCode, objLogin.LOB, intNo, strRetNo, dtDate, objRGA.AccId, _
                            dblValue, objRGA.RefNo, If(objRGA.RefDate.Year > 1900, CObj(objRGA.RefDate), DBNull.Value), objRGA.Remarks, objLogin.UserId, Now)
                    End If
                Else
                    ' The stock must be reversed before the old lines are deleted, because
                    ' ReverseStock reads them to know what to take back out.
                    If Not blnRequest Then ReverseStock(cn, strDocId, objLogin, dtDate)
                    ' Old lines are dropped and the grid is inserted again, so SEQ_ID is
                    ' renumbered from 1 on every save.
                    Db.Execute(cn, "DELETE FROM SndRGADetail WHERE DOC_ID = ?", strDocId)
                    Db.Execute(cn, "DELETE FROM SndDocDetail WHERE DOC_ID = ?", strDocId)
                    Db.Execute(cn, "UPDATE SndRGA SET MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", objLogin.UserId, Now, strDocId)
                    Db.Execute(cn, "UPDATE SndDocument SET DOC_AMT = ?, ORDER_NO = ?, REMARKS = ? WHERE DOC_ID = ?", dblValue, objRGA.RefNo, objRGA.Remarks, strDocId)
                End If
                ' A Nothing IsPreGST or ChkISVAT is stored as "N". The reference and received
                ' dates are stored as NULL unless they fall after 1900.
                Db.Execute(cn, "UPDATE SndRGA SET ACC_ID = ?, REF_NO = ?, REF_DATE = ?, CUST_LR_NO = ?, CUST_LR_DATE = ?, RGA_FRC_VALUE = ?, FRIEGHT = ?, REMARKS = ?, " & _
                    "IS_PRE_GST = ?, IS_VAT = ?, CARTON_REF_NO = ?, NO_OF_CARTONS = ?, NO_OF_CASES = ?, RECEIVED_DATE = ? WHERE DOC_ID = ?", _
                    objRGA.AccId, objRGA.RefNo, If(objRGA.RefDate.Year > 1900, CObj(objRGA.RefDate), DBNull.Value), objRGA.LRNO, objRGA.LRDate, dblValue, objRGA.RGAFrieght, _
                    objRGA.Remarks, If(objRGA.IsPreGST, "N"), If(objRGA.ChkISVAT, "N"), objRGA.CartonRefNo, objRGA.CartonNo, objRGA.NoofCases, _
                    If(objRGA.ReceivedDate.Year > 1900, CObj(objRGA.ReceivedDate), DBNull.Value), strDocId)
                Dim intSeq As Integer = 0
                For Each dr As DataRow In ds.Tables(0).Rows
                    intSeq += 1
                    ' The columns used below must exist in the grid's table, because dr(name)
                    ' throws for a missing column; an exception here leaves the transaction
                    ' uncommitted.
                    Dim strProd As String = Txt(dr("PROD_ID")), strBatch As String = Txt(dr("BatchNo")), strReason As String = Txt(dr("ReasonCode"))
                    Dim dblQty As Double = Num(dr("RetQty")), dblFree As Double = Num(dr("RetFreeQty"))
                    ' The line's reason decides the stock flag, read from SndHoReason at save
                    ' time. An unknown reason or a null flag gives "N".
                    Dim objStock As Object = Db.Scalar(cn, "SELECT UPDATE_STOCK FROM SndHoReason WHERE REASON_ID = ?", strReason)
                    Dim strStock As String = If(objStock Is Nothing OrElse IsDBNull(objStock), "N", CStr(objStock))
                    Db.Execute(cn, "INSERT INTO SndRGADetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, LOB_ID, BATCH_ITEM, MAIN_ID, OLD_INV_NO, OLD_DATE, INV_SEQ_ID, UOM, MFG_DATE, EXP_DATE, " & _
                        "INV_QTY, INV_FQTY, QTY, FQTY, MRP, PRICE, STAX_RATE, DISC_RATE, DISC_PRICE, DISC_PER, SP_DISC, OCT_RATE, PROD_VALUE, REASON_ID, UPDATE_STOCK, " & _
                        "CARTON_REF_NO, NO_OF_CARTONS, VAT_REIMBURSE, IS_BILLTOAGENCY, CGST, SGST, IGST, MISC_CHARGE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strDocId, intSeq, strProd, strBatch, Txt(dr("LOBID")), Txt(dr("Batch_Item")), Txt(dr("InvoiceID")), Txt(dr("InvoiceNo")), Txt(dr("InvDate")), Txt(dr("Seq_id")), _
                        Txt(dr("UOM")), Txt(dr("MFGDate")), Txt(dr("ExpDate")), Num(dr("InvQty")), Num(dr("InvFreeQty")), dblQty, dblFree, Num(dr("Mrp")), Num(dr("Price")), _
                        Num(dr("Tax")), Num(dr("Disc")), Num(dr("DiscPrice")), Num(dr("DISC_PER")), Num(dr("SP_DISC")), Num(dr("OctRate")), Num(dr("Value")), strReason, strStock, _
                        Txt(dr("CARTON_REF_NO")), Txt(dr("NO_OF_CARTONS")), Txt(dr("VAT_REIMBURSE")), Txt(dr("Is_BillToAgency")), Num(dr("CGST")), Num(dr("SGST")), Num(dr("IGST")), Num(dr("Misc_Charge")))
                    If Not blnRequest Then
                        Dim dblRate As Double = Num(dr("Price")), dblTax As Double = Num(dr("Tax"))
                        ' RetQty includes the free goods, so only the difference is charged.
                        ' RetQty 12, RetFreeQty 2 and Price 10 give QTY 10, AMOUNT 100, and with
                        ' Tax 12 a TAX_AMT of 12.
                        Dim dblAmt As Double = Math.Round((dblQty - dblFree) * dblRate, 2)
                        Db.Execute(cn, "INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, TAX_AMT, AMOUNT, MRP) VALUES (?, ?, ?, ?, ?, ?, ?, 0, ?, ?, ?, ?)", _
                            strDocId, intSeq, strProd, strBatch, dblQty - dblFree, dblFree, dblRate, dblTax, Math.Round(dblAmt * dblTax / 100, 2), dblAmt, Num(dr("Mrp")))
                        ' A negative stock-out brings the whole RetQty, free goods included, back
                        ' into the batch. A flag other than "Y" or "N" moves no stock at all.
                        If strStock = "Y" Then bsPackList.StockOut(cn, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strDocId, dtDate, strProd, strBatch, -dblQty)
                        ' A non-saleable line goes to the location's non-saleable stock (issue to scrap / location, NSTN).
                        If strStock = "N" Then Db.Execute(cn, "INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CN_ID, PROD_ID, BATCH_ID, REASON_ID, QTY) " & _
                            "SELECT COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CN_DOC_ID, ?, ?, ?, ? FROM SndRGA WHERE DOC_ID = ?", strProd, strBatch, strReason, dblQty, strDocId)
                    End If
                Next
                ' The header, lines, document and stock commit together; an exception before this
                ' point skips Commit.
                tx.Commit()
            End Using
        End Using
        ' For an edit this is the id that was passed in; for a new document it is the id built
        ' above.
        Return strDocId
    End Function

    ''' <summary>Takes back out the stock that a return's saleable lines brought in, and the non-saleable stock of the others.</summary>
    Private Shared Sub ReverseStock(ByVal cn As Object, ByVal strDocId As String, ByVal objLogin As fnaLoginInf, ByVal dtDate As Date)
        ' All non-saleable stock rows of the document go, whatever their reason.
        Db.Execute(cn, "DELETE FROM SndNonSaleableStock WHERE DOC_ID = ?", strDocId)
        ' Only lines flagged 'Y' brought stock in, so only they are taken out again.
        Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT PROD_ID, BATCH_ID, QTY FROM SndRGADetail WHERE DOC_ID = ? AND UPDATE_STOCK = 'Y'", strDocId)
        For Each dr As DataRow In dsLines.Tables(0).Rows
            ' The positive quantity reverses the negative stock-out that SaveReturn recorded, on
            ' the date the caller passes.
            bsPackList.StockOut(cn, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strDocId, dtDate, CStr(dr("PROD_ID")), CStr(dr("BATCH_ID")), Num(dr("QTY")))
        Next
    End Sub

    ''' <summary>True when a credit note (or FRC) was raised against the return.</summary>
    Public Function IsRGAConverted(ByVal strDocId As String) As Boolean
        Try
            ' Any one of a credit note id, IS_CONVERTED 'Y' or ADJ_STATUS 'Y' is enough. A Nothing
            ' id becomes "" and matches no header.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndRGA WHERE DOC_ID = ? AND (IFNULL(CN_DOC_ID, '') <> '' OR IS_CONVERTED = 'Y' OR ADJ_STATUS = 'Y')", If(strDocId, ""))) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the return is dated in an earlier month than the location's login month.</summary>
    Public Function IsPreviousMonthRGA(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strDocId As String) As Boolean
        Try
            ' An unknown return counts as not being from an earlier month.
            Dim obj As Object = Db.Scalar("SELECT DOC_DATE FROM SndRGA WHERE DOC_ID = ?", If(strDocId, ""))
            If obj Is Nothing OrElse IsDBNull(obj) Then Return False
            Dim objLoginDate As Object = Db.Scalar("SELECT MAX(LAST_LOGIN_DATE) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocId)
            ' Today stands in when the location has no accounting-period row.
            Dim dtNow As Date = If(objLoginDate Is Nothing OrElse IsDBNull(objLoginDate), Today, CDate(objLoginDate))
            Dim dtDoc As Date = CDate(obj)
            ' Months are compared as year*12+month: month 11 of one year gives a smaller index
            ' than month 1 of the next, so the return is from an earlier month, while any day of
            ' the same month is not.
            Return dtDoc.Year * 12 + dtDoc.Month < dtNow.Year * 12 + dtNow.Month
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the credit note has been adjusted against bills (not recorded here: never).</summary>
    Public Function IsCreditAdjusted(ByVal strCnDocId As String) As Boolean
        Return False
    End Function

    ''' <summary>True when the return was sent to the accounts (FA) import (not recorded here: never).</summary>
    Public Function IsFaImpStatus(ByVal strDocId As String) As Boolean
        Return False
    End Function

    ''' <summary>True when the returned batch of the (non-saleable) return has been issued to scrap since.</summary>
    Public Function IsCheckScrap(ByVal strProdId As String, ByVal strBatchId As String, ByVal strReasonId As String, ByVal strDocId As String, ByVal strCompId As String, ByVal strLobId As String) As Boolean
        ' Scrap issues are seen as OUT_QTY above 0 on the non-saleable rows that this return's
        ' lines created.
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndNonSaleableStock WHERE DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND OUT_QTY > 0", If(strDocId, ""), strProdId, strBatchId)) > 0
    End Function

    ''' <summary>Products and batches of the location for the product help: Prod_code, Prod_Name, Batch_id.</summary>
    Public Function GetProdBatchDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strCode As String, ByVal strProd As String, ByVal strBatch As String, ByVal strExpDate As String) As DataSet
        Try
            Dim strSql As String = "SELECT P.PROD_CODE AS Prod_code, P.PROD_NAME AS Prod_Name, B.BATCH_ID AS Batch_id FROM SndBatch B JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID " & _
                "WHERE B.LOC_ID = ? AND (P.PROD_NAME LIKE ? OR P.PROD_CODE LIKE ?) AND B.BATCH_ID LIKE ? "
            ' strProd and strBatch are used as LIKE patterns just as the caller passes them, so
            ' any wildcards must already be in them. The same product text is tried against both
            ' the name and the code.
            Dim lst As New ArrayList From {strLocId, strProd, strProd, strBatch}
            ' The expiry date must be in M/d/yyyy form; any other text throws here, and the error
            ' is passed on as an ApplicationException.
            If Trim(strExpDate) <> "" Then strSql &= "AND DATE(B.EXP_DATE) <= DATE(?) " : lst.Add(Date.ParseExact(strExpDate, "M/d/yyyy", Globalization.CultureInfo.InvariantCulture))
            Return Db.GetDataSet("ProdBatch", strSql & "ORDER BY P.PROD_NAME, B.BATCH_ID", lst.ToArray())
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>What the customer bought of the product, batch-wise, with the free quantity ratio: Prod_code, Batch_id, OfferRatio, QtyFreeValue, Total.</summary>
    Public Function GetProdOfferRatioDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strAccId As String, ByVal strProdId As String) As DataSet
        Try
            ' Per batch, OfferRatio joins the billed and free sums as text with " + " between
            ' them, and Total adds them: 100 billed and 10 free give QtyFreeValue 10 and Total
            ' 110.
            Return Db.GetDataSet("OfferRatio", "SELECT P.PROD_CODE AS Prod_code, P.PROD_NAME AS Prod_Name, L.BATCH_ID AS Batch_id, " & _
                "CAST(SUM(L.QTY) AS TEXT) || ' + ' || CAST(SUM(IFNULL(L.FREE_QTY, 0)) AS TEXT) AS OfferRatio, SUM(IFNULL(L.FREE_QTY, 0)) AS QtyFreeValue, " & _
                "SUM(L.QTY + IFNULL(L.FREE_QTY, 0)) AS Total FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                "WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND D.ACC_ID = ? AND L.PROD_ID = ? GROUP BY L.BATCH_ID", strLocId, strAccId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Cancels a pending request.</summary>
    Public Sub DeleteRGARequest(ByVal strDocId As String, ByVal strUserId As String, ByVal strIP As String, ByVal strSystem As String)
        Try
            ' Only requests (sub type OA) are marked cancelled; an id of a saved return changes
            ' nothing and raises no error.
            Db.Execute("UPDATE SndRGA SET STATUS = 'N', MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ? AND DOC_SUB_TYPE = 'OA'", strUserId, Now, strDocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Cancels an RGA: the stock it brought back goes out again, the document is cancelled. "" when done.</summary>
    Public Function ReverseRGA(ByVal strDocId As String, ByVal strCnDocId As String, ByVal strDocNo As String, ByVal strAccId As String, ByVal strCompId As String, ByVal strLobId As String, _
                               ByVal strLocId As String, ByVal dsTrans As DataSet, ByVal dsReasons As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal strCurrency As String, ByVal strExchangeRate As String, _
                               ByVal strUserId As String, ByVal strIP As String, ByVal strSystem As String) As String
        Try
            ' A missing header and one already cancelled are refused with a message before any
            ' stock moves.
            Dim obj As Object = Db.Scalar("SELECT STATUS FROM SndRGA WHERE DOC_ID = ?", strDocId)
            If obj Is Nothing Then Return "RGA not found."
            If CStr(obj) = "N" Then Return "This RGA is already cancelled."
            ' Only the company, team, location and user are filled, which are the fields that
            ' ReverseStock and StockOut take from it.
            Dim objLogin As New fnaLoginInf With {.CompCode = strCompId, .LOB = strLobId, .LocCode = strLocId, .UserId = strUserId}
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The stock goes out on today's date, not the return's date.
                    ReverseStock(cn, strDocId, objLogin, Today)
                    Db.Execute(cn, "UPDATE SndRGA SET STATUS = 'N', MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", strUserId, Now, strDocId)
                    Db.Execute(cn, "UPDATE SndDocument SET STATUS = 'C' WHERE DOC_ID = ?", strDocId)
                    ' The credit note raised for the return is cancelled in the same transaction,
                    ' when an id is given.
                    If Trim(strCnDocId) <> "" Then Db.Execute(cn, "UPDATE SndDocument SET STATUS = 'C' WHERE DOC_ID = ?", strCnDocId)
                    tx.Commit()
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>Deletes (cancels) an RGA, as ReverseRGA does. "" when done.</summary>
    Public Function DeleteRGA(ByVal strDocId As String, ByVal strCnDocId As String, ByVal strDocNo As String, ByVal strAccId As String, ByVal strCompId As String, ByVal strLobId As String, _
                              ByVal strLocId As String, ByVal dsTrans As DataSet, ByVal dsReasons As DataSet, ByVal objRGA As ObjRetGoodAdv, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        ' The user id comes from objRGA and is "" when objRGA is Nothing; the address and system
        ' name are passed empty.
        Return ReverseRGA(strDocId, strCnDocId, strDocNo, strAccId, strCompId, strLobId, strLocId, dsTrans, dsReasons, objRGA, strCurrency, strExchangeRate, If(objRGA Is Nothing, "", objRGA.UserId), "", "")
    End Function

End Class

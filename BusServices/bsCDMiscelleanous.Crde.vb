''' <summary>
''' Credit and debit notes against invoices (FrmCRDE): the invoice lines a note may answer, saving
''' notes and requests (SndDocument CRNT/DBNT/CNRQ/DNRQ, SndCNDN, SndCNDNDetail, the billing elements
''' and the account lines), finding them again and their lines.
''' </summary>
Partial Public Class bsCDMiscelleanous

    ''' <summary>
    ''' GL_CNDN is the GL account written to the return note's SndCNDN row, and PostReturnNote also
    ''' hands it to PostNote as the note's account.
    ''' </summary>
    Public Const GL_CNDN As String = "GCNDN01"

    ''' <summary>
    ''' The invoice lines (SndDocument IN + SndDocDetail) a note may answer, table InvDetails. For the
    ''' interest note (D000004) the customers' invoices overdue within the dates, with the interest.
    ''' Column 21 is DISC_PER (the billing dialog reads it by position).
    ''' </summary>
    Public Function DisplayDetails(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strDocSubType As String, _
                                   ByVal objDocDate As Object, ByVal strReasonType As String, ByVal objFromDate As Object, ByVal objToDate As Object, _
                                   ByVal strProdId As Object, ByVal strBatchId As Object, ByVal dsCheckReverse As DataSet, ByVal strAccId As Object, ByVal strInvId As Object) As DataSet
        Try
            ' The form passes its dates as objects, and ToDate converts each one. Any date that is
            ' missing is filled in below, so the BETWEEN filter always gets two real bounds.
            Dim dtFrom As Date = ToDate(objFromDate), dtTo As Date = ToDate(objToDate), dtDoc As Date = ToDate(objDocDate)
            ' With no start date the range opens at 1900-01-01, which in practice means no lower
            ' limit.
            If NoDate(dtFrom) Then dtFrom = New Date(1900, 1, 1)
            ' With no end date, the note's own document date becomes the end, so no invoice dated
            ' after the note is offered. Only when both are missing does 9999-12-31 leave the
            ' range open.
            If NoDate(dtTo) Then dtTo = If(NoDate(dtDoc), New Date(9999, 12, 31), dtDoc)
            ' The interest reason runs a wholly separate query, and the product and batch filters
            ' do not apply to it.
            If strReasonType = "D000004" Then Return OverdueInvoices(strLocId, strCompId, strLobId, dtFrom.Date, dtTo.Date, Wild(strAccId), Wild(strInvId))
            ' This returns one row per invoice line, ordered by invoice number and then line
            ' number. When the customer's state (or the location's state if the customer has none)
            ' equals the location's state, TAX_PER is split into half CGST and half SGST;
            ' otherwise all of it is IGST. For example, 12 within the state gives CGST 6, SGST 6
            ' and IGST 0. DiscPrice is RATE*(100-DISC_PER)/100, so 100 at 10 gives 90. A null
            ' STATUS counts as active, and IFNULL(D.LOB_ID, ?) lets an invoice without a LOB match
            ' the requested one. The constant zero columns keep their places so that later columns
            ' keep their positions.
            Return Db.GetDataSet("InvDetails", "SELECT D.DOC_ID AS DocID, D.DOC_NO AS DocNo, D.DOC_DATE AS DocDate, D.ACC_ID AS AccId, IFNULL(A.ACC_NAME, '') AS AccName, " & _
                "L.PROD_ID AS ProdID, IFNULL(P.PROD_NAME, L.PROD_ID) AS ProdName, IFNULL(L.BATCH_ID, '') AS Batch, IFNULL(L.QTY, 0) AS Qty, IFNULL(L.FREE_QTY, 0) AS FreeQty, " & _
                "IFNULL(L.RATE, 0) AS Price, IFNULL(L.MRP, 0) AS MRP, IFNULL(L.AMOUNT, ROUND(IFNULL(L.QTY, 0) * IFNULL(L.RATE, 0), 2)) AS ProductValue, " & _
                "IFNULL(L.TAX_PER, 0) AS STax, 0 AS Octroi, ROUND(IFNULL(L.RATE, 0) * (100 - IFNULL(L.DISC_PER, 0)) / 100, 2) AS DiscPrice, " & _
                "IFNULL(L.DISC_PER, 0) AS DiscRate, IFNULL(L.MRP, 0) AS UCP, 0 AS UED, 0 AS STCK_MARGIN, IFNULL(L.RATE, 0) AS PTD, IFNULL(L.DISC_PER, 0) AS DISC_PER, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN IFNULL(L.TAX_PER, 0) / 2.0 ELSE 0 END AS CGST, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN IFNULL(L.TAX_PER, 0) / 2.0 ELSE 0 END AS SGST, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN 0 ELSE IFNULL(L.TAX_PER, 0) END AS IGST, IFNULL(A.TAX_BASE, '') AS TAX_BASE " & _
                "FROM SndDocument D INNER JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                "LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID LEFT JOIN SndHoLocation LC ON LC.LOC_ID = D.LOC_ID " & _
                "WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND D.COM_ID = ? AND IFNULL(D.LOB_ID, ?) = ? AND IFNULL(D.STATUS, 'A') <> 'N' " & _
                "AND L.PROD_ID LIKE ? AND IFNULL(L.BATCH_ID, '') LIKE ? AND D.ACC_ID LIKE ? AND D.DOC_ID LIKE ? " & _
                "AND date(D.DOC_DATE) BETWEEN date(?) AND date(?) ORDER BY D.DOC_NO, L.LINE_NO", _
                strLocId, strCompId, strLobId, strLobId, Wild(strProdId), Wild(strBatchId), Wild(strAccId), Wild(strInvId), dtFrom.Date, dtTo.Date)
        Catch ex As Exception
            ' Any failure reaches the caller as an ApplicationException that carries only the
            ' message text.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Invoices due within the dates and unpaid (or paid late): the overdue days up to the payment or
    ''' the end date, the customer's interest rate (SndCustLimit.OVERDUE_INTEREST) and the interest.
    ''' </summary>
    Private Function OverdueInvoices(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strAccId As String, ByVal strInvId As String) As DataSet
        ' The first parameter is dtTo, and it becomes ReceiptDate when an invoice has no
        ' unreversed adjustment, so unpaid invoices count their days up to the end date. ReceiptID
        ' is the highest transaction id, ReceiptAmt the sum and ReceiptDate the latest ADJ_DATE,
        ' all over non-reversed SndArap rows. An invoice is left out once it sits on an interest
        ' note or request whose approval is not 'R'; a null approval counts as not rejected. The
        ' customer's rate is joined by both account and LOB.
        Dim ds As DataSet = Db.GetDataSet("InvDetails", "SELECT D.DOC_ID AS DocID, D.DOC_NO AS DocNo, D.DOC_DATE AS DocDate, D.ACC_ID AS AccId, IFNULL(A.ACC_NAME, '') AS AccName, " & _
            "IFNULL(C.OVERDUE_INTEREST, 0) AS InterestRate, IFNULL(D.DOC_AMT, 0) AS InvAmt, IFNULL(D.DUE_DATE, D.DOC_DATE) AS InvDuedate, " & _
            "(SELECT MAX(T.TRANSACT_ID) FROM SndArap R INNER JOIN SndTransact T ON T.TRANSACT_ID = R.CR_ID WHERE R.DR_ID = D.DOC_ID AND IFNULL(R.REVERSED, 'N') = 'N') AS ReceiptID, " & _
            "IFNULL((SELECT SUM(R.AMOUNT) FROM SndArap R WHERE R.DR_ID = D.DOC_ID AND IFNULL(R.REVERSED, 'N') = 'N'), 0) AS ReceiptAmt, " & _
            "IFNULL((SELECT MAX(R.ADJ_DATE) FROM SndArap R WHERE R.DR_ID = D.DOC_ID AND IFNULL(R.REVERSED, 'N') = 'N'), ?) AS ReceiptDate, " & _
            "IFNULL(A.TAX_BASE, '') AS TAX_BASE FROM SndDocument D LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID " & _
            "LEFT JOIN SndCustLimit C ON C.ACC_ID = D.ACC_ID AND C.LOB_ID = D.LOB_ID " & _
            "WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND D.COM_ID = ? AND IFNULL(D.LOB_ID, ?) = ? AND IFNULL(D.STATUS, 'A') <> 'N' " & _
            "AND D.ACC_ID LIKE ? AND D.DOC_ID LIKE ? AND date(IFNULL(D.DUE_DATE, D.DOC_DATE)) BETWEEN date(?) AND date(?) " & _
            "AND NOT EXISTS (SELECT 1 FROM SndCNDNDetail X INNER JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID WHERE X.INV_ID = D.DOC_ID AND H.REASON_ID = 'D000004' AND IFNULL(H.APPROVAL_STATUS, 'Y') <> 'R') " & _
            "ORDER BY D.DOC_NO", dtTo, strLocId, strCompId, strLobId, strLobId, strAccId, strInvId, dtFrom, dtTo)
        ' These columns are what the form and SaveLines read back. CHQ_NO is added here but never
        ' filled.
        Dim dt As DataTable = ds.Tables(0)
        For Each strCol As String In New String() {"CHQ_NO", "CDType", "ODStartDate"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("OverDueAmt", GetType(Double))
        dt.Columns.Add("OverDueDays", GetType(Integer))
        dt.Columns.Add("IntDBAmt", GetType(Double))
        For Each dr As DataRow In dt.Rows
            Dim dtDue As Date = CDate(dr("InvDuedate")).Date
            ' ReceiptDate holds either the last adjustment date or dtTo as text, and
            ' bsBilling.LoginDate turns it back into a date.
            Dim dtPaid As Date = bsBilling.LoginDate(dr("ReceiptDate").ToString).Date
            ' Days run from the due date to the payment date, or to the end date when unpaid, and
            ' negatives clamp to zero. For example, due on day 10 and paid on day 40 gives 30.
            ' Both sides are whole days, so there is no fraction to round.
            Dim intDays As Integer = Math.Max(0, CInt((dtPaid - dtDue).TotalDays))
            ' With no receipt id, the amount is InvAmt less ReceiptAmt, and ReceiptAmt is 0 there
            ' because no rows were summed. With a receipt id, the amount is what was received.
            Dim dblOver As Double = If(IsDBNull(dr("ReceiptID")), Val(dr("InvAmt").ToString) - Val(dr("ReceiptAmt").ToString), Val(dr("ReceiptAmt").ToString))
            ' A zero or negative amount falls back to the whole invoice amount.
            If dblOver <= 0 Then dblOver = Val(dr("InvAmt").ToString)
            dr("OverDueAmt") = dblOver
            dr("OverDueDays") = intDays
            dr("ODStartDate") = dtDue.ToString("yyyy-MM-dd")
            ' CDType is "CQ" on rows that have a receipt and empty otherwise. SaveLines stores it
            ' as CHQ_DD.
            dr("CDType") = If(IsDBNull(dr("ReceiptID")), "", "CQ")
            ' This is simple interest on a 365-day year. For example, 10000 at 18 for 30 days
            ' gives 10000*18/100*30/365 = 147.945..., which rounds to 147.95.
            dr("IntDBAmt") = Math.Round(dblOver * Val(dr("InterestRate").ToString) / 100 * intDays / 365, 2)
        Next
        ' Rows with no overdue day are dropped. The removal walks the array that Select returns,
        ' so the Rows collection is not changed while it is being enumerated.
        For Each dr As DataRow In dt.Select("OverDueDays <= 0")
            dt.Rows.Remove(dr)
        Next
        Return ds
    End Function

    ''' <summary>True when a pending request (APPROVAL_STATUS N) of the reason already covers the invoice line; strOutput gets its DOC_ID.</summary>
    Public Function CheckRequestExists(ByVal strInvId As Object, ByVal strProdId As Object, ByVal strBatchId As Object, ByRef strOutput As String, ByVal strReasonType As String) As Boolean
        Try
            ' Only requests still pending ('N') count; approved, rejected or null ones do not. For
            ' D000004 the invoice alone decides, while other reasons also need the product and
            ' batch to match, with null treated as empty. strReasonType fills two placeholders,
            ' and a Nothing argument becomes "".
            Dim obj As Object = Db.Scalar("SELECT H.DOC_ID FROM SndCNDN H INNER JOIN SndCNDNDetail X ON X.DOC_ID = H.DOC_ID " & _
                "WHERE H.APPROVAL_STATUS = 'N' AND H.REASON_ID = ? AND X.INV_ID = ? AND (? = 'D000004' OR (IFNULL(X.PROD_ID, '') = ? AND IFNULL(X.BATCH_ID, '') = ?)) LIMIT 1", _
                strReasonType, CStr(If(strInvId, "")), strReasonType, CStr(If(strProdId, "")), CStr(If(strBatchId, "")))
            ' When nothing is found the result is False and strOutput is left as the caller set
            ' it.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return False
            ' With no ORDER BY, which matching request LIMIT 1 returns is not fixed when there are
            ' several.
            strOutput = CStr(obj)
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customer's invoice lines of the grid's table (CustNo; all when it has no such column), only the invoice's when strInvId is given.</summary>
    Private Shared Sub SaveLines(ByVal cn As Object, ByVal strDocId As String, ByVal strAccId As String, ByVal dtLines As DataTable, Optional ByVal strInvId As String = "")
        ' A table of Nothing writes no rows.
        If dtLines Is Nothing Then Exit Sub
        ' SEQ_ID counts only the rows kept, starting at 1, so skipped rows leave no gaps.
        Dim intSeq As Integer = 0
        For Each dr As DataRow In dtLines.Rows
            ' A table with a CustNo column may hold several customers' lines, and only strAccId's
            ' lines are kept. A table without that column keeps every row.
            If dr.Table.Columns.Contains("CustNo") AndAlso Txt(dr, "CustNo") <> strAccId Then Continue For
            If strInvId <> "" AndAlso Txt(dr, "InvId") <> strInvId Then Continue For
            intSeq += 1
            Dim objInvDate As Object = DBNull.Value
            ' INV_DATE is written only when the column exists, is not null and ToDate gives a date
            ' that NoDate accepts. Otherwise it stays NULL.
            If dr.Table.Columns.Contains("InvDate") AndAlso Not IsDBNull(dr("InvDate")) AndAlso Not NoDate(ToDate(dr("InvDate"))) Then objInvDate = ToDate(dr("InvDate"))
            ' There are 42 placeholders for 42 columns, filled by name through Txt and Num. CHQ_NO
            ' goes to CHQ_NO, CDType to CHQ_DD and InstId to DOCTOR_ID.
            Db.Execute(cn, "INSERT INTO SndCNDNDetail (DOC_ID, SEQ_ID, INV_ID, INV_NO, INV_DATE, PROD_ID, BATCH_ID, QTY, FREE_QTY, PRICE, PRICE_DIFF, STAX, STAX_DIFF, " & _
                "DISC_RATE, DISC_RATE_DIFF, DISC_PRICE, OCTROI, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, DOC_VALUE, UED, SP_PRICE, STCK_MARGIN, OLD_PTD, NEW_PTD, " & _
                "OVERDUE_DAYS, INTEREST_RATE, OVERDUE_AMT, RECEIPT_ID, RECEIPT_DATE, RECEIPT_AMT, INV_AMT, CHQ_NO, CHQ_DD, PARTY_NO, PARTY_NAME, PARTY_DATE, DOCTOR_ID) " & _
                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strDocId, intSeq, Txt(dr, "InvId"), Txt(dr, "InvNo"), objInvDate, Txt(dr, "ProdId"), Txt(dr, "Batch"), Num(dr, "Qty"), Num(dr, "FreeQty"), Num(dr, "Price"), _
                Num(dr, "PriceDiff"), Num(dr, "STax"), Num(dr, "STaxDiff"), Num(dr, "DiscRate"), Num(dr, "DiscRateDiff"), Num(dr, "DiscPrice"), Num(dr, "Octroi"), _
                Num(dr, "CGST"), Num(dr, "SGST"), Num(dr, "IGST"), Num(dr, "CGSTAMT"), Num(dr, "SGSTAMT"), Num(dr, "IGSTAMT"), Num(dr, "DocValue"), Num(dr, "UED"), _
                Num(dr, "SPPrice"), Num(dr, "StckMargin"), Num(dr, "OldPTD"), Num(dr, "NewPTD"), Num(dr, "OverDueDays"), Num(dr, "InterestRate"), Num(dr, "OverDueAmt"), _
                Txt(dr, "ReceiptID"), Txt(dr, "ReceiptDate"), Num(dr, "ReceiptAmt"), Num(dr, "InvAmt"), Txt(dr, "CHQ_NO"), Txt(dr, "CDType"), _
                Txt(dr, "PartyNo"), Txt(dr, "PartyName"), Txt(dr, "PartyDate"), Txt(dr, "InstId"))
        Next
    End Sub

    ''' <summary>
    ''' The credit note of a sales return (bsRGA.InsertTaxes) posted as the other notes are: its
    ''' SndCNDN row (reason C000004, MAIN_ID the return), the return's lines with their GST in
    ''' SndCNDNDetail and the account lines, the customer credited with the note's value.
    ''' </summary>
    Friend Shared Sub PostReturnNote(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, _
                                     ByVal dtDoc As Date, ByVal strAccId As String, ByVal strRgaId As String, ByVal dblTotal As Double, ByVal strRemarks As String, ByVal strUserId As String)
        ' The return's lines are copied into the note in one INSERT ... SELECT that keeps their
        ' SEQ_ID, with MAIN_ID becoming INV_ID and OLD_INV_NO becoming INV_NO. Each GST amount is
        ' PROD_VALUE times its rate, and DOC_VALUE adds all three. For example, a value of 1000 at
        ' CGST 6 and SGST 6 gives 60, 60 and 1120.
        Db.Execute(cn, "INSERT INTO SndCNDNDetail (DOC_ID, SEQ_ID, INV_ID, INV_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, PRICE, STAX, DISC_RATE, MRP, CGST, SGST, IGST, " & _
            "CGST_AMT, SGST_AMT, IGST_AMT, DOC_VALUE) SELECT ?, SEQ_ID, MAIN_ID, OLD_INV_NO, PROD_ID, BATCH_ID, QTY, FQTY, PRICE, STAX_RATE, DISC_PER, MRP, CGST, SGST, IGST, " & _
            "ROUND(PROD_VALUE * CGST / 100, 2), ROUND(PROD_VALUE * SGST / 100, 2), ROUND(PROD_VALUE * IGST / 100, 2), ROUND(PROD_VALUE * (100 + CGST + SGST + IGST) / 100, 2) " & _
            "FROM SndRGADetail WHERE DOC_ID = ?", strDocId, strRgaId)
        ' The totals are read back on the same connection after the insert, so they reflect the
        ' lines just written. IFNULL turns a return with no lines into zeros.
        Dim dr As DataRow = bsOrderApproval.Query(cn, "SELECT IFNULL(SUM(CGST_AMT), 0) AS CGST_AMT, IFNULL(SUM(SGST_AMT), 0) AS SGST_AMT, IFNULL(SUM(IGST_AMT), 0) AS IGST_AMT, " & _
            "IFNULL(SUM(DOC_VALUE), 0) AS DOC_VALUE FROM SndCNDNDetail WHERE DOC_ID = ?", strDocId).Rows(0)
        Dim dblCgst As Double = Num(dr, "CGST_AMT"), dblSgst As Double = Num(dr, "SGST_AMT"), dblIgst As Double = Num(dr, "IGST_AMT")
        ' BASE_AMOUNT is dblTotal less the three taxes. RNDOFF is dblTotal less the sum of the
        ' line values, so a total of 1120.40 over lines of 1120.00 stores 0.40. The note is saved
        ' with STATUS 'CN' and approval 'Y'.
        Db.Execute(cn, "INSERT INTO SndCNDN (DOC_ID, COM_ID, LOB_ID, LOC_ID, ACC_ID, CD_TYPE, REASON_ID, GL_ACC_ID, MAIN_ID, BASE_AMOUNT, CGST_AMT, SGST_AMT, IGST_AMT, RNDOFF, " & _
            "DOC_VALUE, REMARKS, STATUS, APPROVAL_STATUS, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, 'C', 'C000004', ?, ?, ?, ?, ?, ?, ?, ?, ?, 'CN', 'Y', ?, ?)", _
            strDocId, strCompId, strLobId, strLocId, strAccId, GL_CNDN, strRgaId, dblTotal - dblCgst - dblSgst - dblIgst, dblCgst, dblSgst, dblIgst, _
            Math.Round(dblTotal - Num(dr, "DOC_VALUE"), 2), dblTotal, strRemarks & "", strUserId, Now)
        ' This only updates, so when no SndDocument row with this DOC_ID exists it changes
        ' nothing.
        Db.Execute(cn, "UPDATE SndDocument SET DR_CR = 'C' WHERE DOC_ID = ?", strDocId)
        ' PostNote gets the same base and tax split as the SndCNDN row, with the RGA id as its
        ' last argument.
        PostNote(cn, strDocId, True, strCompId, strLobId, strLocId, dtDoc, strAccId, GL_CNDN, dblTotal - dblCgst - dblSgst - dblIgst, dblCgst, dblSgst, dblIgst, dblTotal, strRemarks, strRgaId)
        ' The print rows are written last, once the detail and header rows exist.
        WritePrintRows(cn, strDocId)
    End Sub

    ''' <summary>The note's billing elements and tax rows the form worked out (rows without an element id are skipped).</summary>
    Private Shared Sub SaveElements(ByVal cn As Object, ByVal strDocId As String, ByVal objNote As WSCDMiscelleanous.CustomerDetails)
        ' Only the first table of each set is read, and a set that is Nothing or empty is skipped.
        ' dstTax rows go to SndDocElement.
        If objNote.dstTax IsNot Nothing AndAlso objNote.dstTax.Tables.Count > 0 Then
            For Each dr As DataRow In objNote.dstTax.Tables(0).Rows
                If Txt(dr, "ElId") = "" Then Continue For
                Db.Execute(cn, "INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, BASIS4CAL, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                    strDocId, Txt(dr, "ElId"), Txt(dr, "ElDesc"), Txt(dr, "ElPos"), Txt(dr, "Basis4Cal"), Num(dr, "ElPC"), Num(dr, "ElVal"), Txt(dr, "Effect"), Num(dr, "NetVal"))
            Next
        End If
        ' Sales tax rows are stored with empty product and batch.
        ' bsCDMiscelleanousNew.DisplayRecords filters those rows out when it reads product-wise
        ' rows.
        If objNote.dstSalesTax IsNot Nothing AndAlso objNote.dstSalesTax.Tables.Count > 0 Then
            For Each dr As DataRow In objNote.dstSalesTax.Tables(0).Rows
                If Txt(dr, "ElId") = "" Then Continue For
                Db.Execute(cn, "INSERT INTO SndDocTax (DOC_ID, PROD_ID, BATCH_ID, EL_ID, BASE_VAL, PC, EL_VAL, EL_TYPE) VALUES (?, '', '', ?, ?, ?, ?, ?)", _
                    strDocId, Txt(dr, "ElId"), Num(dr, "BaseVal"), Num(dr, "PC"), Num(dr, "ElVal"), Txt(dr, "ElType"))
            Next
        End If
        If objNote.dstProductTax IsNot Nothing AndAlso objNote.dstProductTax.Tables.Count > 0 Then
            For Each dr As DataRow In objNote.dstProductTax.Tables(0).Rows
                If Txt(dr, "ElId") = "" Then Continue For
                Db.Execute(cn, "INSERT INTO SndDocTax (DOC_ID, PROD_ID, BATCH_ID, EL_ID, BASE_VAL, PC, EL_VAL, EL_TYPE) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                    strDocId, Txt(dr, "ProdId"), Txt(dr, "BatchId"), Txt(dr, "ElId"), Num(dr, "BaseVal"), Num(dr, "PC"), Num(dr, "ElVal"), Txt(dr, "ElType"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The lines of a note as the form shows them again (table DocSource): the invoice line, its price,
    ''' tax and discount, the party and the revised figure of the note; for a note of a sales return, the
    ''' RGA's lines.
    ''' </summary>
    Public Function DocSource(ByVal strDocId As String, ByVal strReasonType As String, ByVal blnRequest As Boolean) As DataSet
        Try
            ' A sales return note shows the lines of the RGA whose CN_DOC_ID is this note, not
            ' SndCNDNDetail.
            If strReasonType = "C000004" Then
                Return Db.GetDataSet("DocSource", "SELECT R.DOC_ID AS MAIN_ID, R.DOC_NO AS DOC_NO, R.DOC_DATE AS INVDATE, IFNULL(X.OLD_INV_NO, '') AS OLdINVNO, " & _
                    "IFNULL(P.PROD_NAME, X.PROD_ID) AS Prod_Name, X.PROD_ID AS Prod_Code, IFNULL(X.BATCH_ID, '') AS Batch_Id, IFNULL(X.QTY, 0) AS QTY, IFNULL(X.FQTY, 0) AS FQTY, " & _
                    "IFNULL(X.STAX_RATE, 0) AS STAX_RATE, IFNULL(X.PRICE, 0) AS PRICE FROM SndRGA R INNER JOIN SndRGADetail X ON X.DOC_ID = R.DOC_ID " & _
                    "LEFT JOIN SndHoProduct P ON P.PROD_ID = X.PROD_ID WHERE R.CN_DOC_ID = ? ORDER BY X.SEQ_ID", strDocId)
            End If
            ' The invoice number prefers the live invoice's DOC_NO over the saved INV_NO. By
            ' reason, C000003 and D000003 show the header AMOUNT as STAX_RATE, and C000017 shows
            ' PRICE as price less PRICE_DIFF while other reasons show the header AMOUNT. C000005
            ' shows DISC_RATE as AMOUNT, or DISC_RATE_DIFF when that is null. Some columns appear
            ' twice under names differing only in case. Empty RECEIPT_DATE and RECEIPT_ID come
            ' back as NULL, and rows follow SEQ_ID as SaveLines numbered them.
            Return Db.GetDataSet("DocSource", "SELECT X.INV_ID AS MAIN_ID, X.INV_DATE AS INVDATE, X.INV_DATE AS InvDate, IFNULL(I.DOC_NO, X.INV_NO) AS INVNO, IFNULL(I.DOC_NO, X.INV_NO) AS InvNo, " & _
                "IFNULL(P.PROD_NAME, X.PROD_ID) AS PROD_NAME, X.PROD_ID AS Prod_Code, IFNULL(X.BATCH_ID, '') AS BATCH_ID, X.QTY AS QTY, X.FREE_QTY AS FQTY, " & _
                "CASE WHEN H.REASON_ID IN ('C000003', 'D000003') THEN IFNULL(H.AMOUNT, 0) ELSE X.STAX END AS STAX_RATE, X.STAX AS BASE_STAX_RATE, X.PRICE AS BASE_PRICE, " & _
                "CASE WHEN H.REASON_ID = 'C000017' THEN X.PRICE - X.PRICE_DIFF ELSE IFNULL(H.AMOUNT, 0) END AS PRICE, " & _
                "CASE WHEN H.REASON_ID = 'C000005' THEN IFNULL(H.AMOUNT, X.DISC_RATE_DIFF) ELSE X.DISC_RATE END AS DISC_RATE, " & _
                "IFNULL(A.ACC_NAME, '') AS ACC_NAME, IFNULL(A.ACC_NAME, '') AS Acc_name, IFNULL(H.DOC_VALUE, 0) AS DOC_VALUE, X.DOC_VALUE AS Prod_Inv_Doc_Value, " & _
                "X.CGST AS CGST, X.CGST_AMT AS CGST_AMT, X.SGST AS SGST, X.SGST_AMT AS SGST_AMT, X.IGST AS IGST, X.IGST_AMT AS IGST_AMT, " & _
                "X.UED AS UED, X.SP_PRICE AS SP_PRICE, X.STCK_MARGIN AS STCK_MARGIN, X.OLD_PTD AS OLD_PTD, X.NEW_PTD AS NEW_PTD, " & _
                "X.PARTY_NAME AS PARTY_NAME, X.PARTY_NO AS PARTY_NO, X.PARTY_DATE AS PARTY_DATE, X.PRICE_DIFF AS PRICE_DIFF, " & _
                "IFNULL(I.DUE_DATE, I.DOC_DATE) AS InvDueDate, X.INTEREST_RATE AS OVERDUE_INTEREST, X.DOC_VALUE AS DBNoteValue, X.INV_AMT AS Inv_Amount, " & _
                "X.CHQ_NO AS CHQ_NO, X.CHQ_DD AS Chq_DD, NULLIF(X.RECEIPT_DATE, '') AS Receipt_Date, X.RECEIPT_AMT AS Receipt_Amount, X.OVERDUE_AMT AS OVERDUE_AMOUNT, " & _
                "X.OVERDUE_DAYS AS OVERDUE_DAYS, NULLIF(X.RECEIPT_ID, '') AS ReceiptID, IFNULL(A.TAX_BASE, '') AS TAX_BASE, H.REMARKS AS Remarks " & _
                "FROM SndCNDN H INNER JOIN SndCNDNDetail X ON X.DOC_ID = H.DOC_ID LEFT JOIN SndDocument I ON I.DOC_ID = X.INV_ID " & _
                "LEFT JOIN SndHoProduct P ON P.PROD_ID = X.PROD_ID LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID WHERE H.DOC_ID = ? ORDER BY X.SEQ_ID", strDocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

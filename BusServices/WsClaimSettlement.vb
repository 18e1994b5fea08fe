' Lists the free quantities billed on a location's sales invoices that no note with the chosen
' reason has claimed yet. It turns the lines the user ticks into notes, one for each supplier,
' where the supplier is the product's MFG_ID. GetInvoiceDetails and Docsource both fill the shared
' LINE_COLS template, so a new claim and a saved note load into the same grid columns. InsertCNDN
' writes everything in one transaction: the SndDocument header, the SndCNDN row, the lines, the
' elements and the postings. OpenCNDN finds saved notes and Docsource reloads their lines.
Namespace WsClaimSettlement

    ''' <summary>
    ''' Claim settlement: the free goods billed on sales invoices (SndDocDetail FREE_QTY) are claimed
    ''' from the product's manufacturer (SndHoProduct.MFG_ID) by a debit note, one a supplier, with
    ''' its lines in SndCNDNDetail, its elements in SndDocElement and its account lines in SndTransact.
    ''' </summary>
    Partial Public Class WsClaimSettlement

        Public Property Timeout As Integer = 100000

        ''' <summary>The columns of a claim line, as the form's grid shows them.</summary>
        Private Const LINE_COLS As String = "'FALSE' AS CHK, i.LOC_ID, i.LOB_ID, IFNULL(p.MFG_ID, '') AS ACC_ID, {0} AS DOC_ID, IFNULL(s.ACC_CODE, '') AS ACC_CODE, IFNULL(s.ACC_NAME, '') AS ACC_NAME, " & _
            "i.USER_DOC_NO AS DOC_NO, i.DOC_DATE, l.PROD_ID, p.PROD_CODE, p.PROD_NAME, l.BATCH_ID, {1} AS PTD, {2} AS FREE_BILLED_QTY, ROUND({1} * {2}, 2) AS value, " & _
            "IFNULL((SELECT MAX(r.MRP) FROM SndBatchRate r WHERE r.PROD_ID = l.PROD_ID AND r.BATCH_ID = l.BATCH_ID AND r.LOC_ID = i.LOC_ID), 0) AS MRP, " & _
            "{3} AS CGST, {4} AS SGST, {5} AS IGST, {1} AS PTS, ROUND({1} * {2} * {3} / 100, 2) AS CGSTAMT, ROUND({1} * {2} * {4} / 100, 2) AS SGSTAMT, " & _
            "ROUND({1} * {2} * {5} / 100, 2) AS IGSTAMT, ROUND({1} * {2} * (100 + {3} + {4} + {5}) / 100, 2) AS DOCVALUE, 0 AS MARGIN, " & _
            "ROUND({1} * {2} * (100 + {3} + {4} + {5}) / 100, 2) AS MARGIN_LESS_CN_VALUE, 0 AS MARGIN_AMT, i.USER_DOC_NO AS INV_NO, i.DOC_ID AS INV_ID, " & _
            "{2} AS PURCHASE_QTY, {2} AS CLAIM_QTY, 'D' AS CRDR, {2} AS ALLOC_QTY, {6} AS cndnid, {7} AS uid "

        ''' <summary>"" when claims may be raised from the date (not a future date), else the reason.</summary>
        Public Function ValidateLastDayForClaim(ByVal strLocId As String, ByVal dtFromDate As Date) As String
            ' Only dates are compared, so any time on today passes. For tomorrow the message shows
            ' the date as dd/MM/yyyy; an empty string lets the claim go ahead.
            If dtFromDate.Date > Today Then Return "Claim cannot be raised for a future date " & dtFromDate.ToString("dd/MM/yyyy")
            Return ""
        End Function

        ''' <summary>
        ''' The free goods billed on the location's sales invoices of the period and not claimed yet
        ''' under the reason (table InvoiceDtls, CHK a Boolean the user ticks).
        ''' </summary>
        Public Function GetInvoiceDetails(ByVal strLocId As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strReasonId As String, ByVal strUserId As String) As DataSet
            Try
                ' Fills the template slots as follows. {0} is the invoice DOC_ID and {1} the line
                ' RATE, used as both PTD and PTS. {2} is FREE_QTY, used for every quantity column.
                ' {3} and {4} are each half of TAX_PER (CGST and SGST), {5} is 0 (IGST), {6} is an
                ' empty cndnid and {7} is LINE_NO as uid. Example: rate 50, free qty 4 and TAX_PER
                ' 12 give value 200, CGSTAMT and SGSTAMT 12.00 each, and DOCVALUE 224.00.
                Dim strCols As String = String.Format(LINE_COLS, "i.DOC_ID", "IFNULL(l.RATE, 0)", "IFNULL(l.FREE_QTY, 0)", "IFNULL(l.TAX_PER, 0) / 2.0", "IFNULL(l.TAX_PER, 0) / 2.0", "0", "''", "l.LINE_NO")
                ' Keeps IN documents of the location whose DOC_DATE day falls in the period and
                ' whose free quantity is positive. It drops any line whose invoice, product and
                ' batch already appear on a note with this reason; a null batch counts as equal to
                ' an empty one. Ordering by supplier name keeps each supplier's lines together.
                Dim ds As DataSet = Db.GetDataSet("InvoiceDtls", "SELECT " & strCols & "FROM SndDocument i JOIN SndDocDetail l ON l.DOC_ID = i.DOC_ID JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID " & _
                    "LEFT JOIN SndAccounts s ON s.ACC_ID = p.MFG_ID WHERE i.DOC_TYPE = 'IN' AND i.LOC_ID = ? AND DATE(i.DOC_DATE) BETWEEN DATE(?) AND DATE(?) AND IFNULL(l.FREE_QTY, 0) > 0 " & _
                    "AND NOT EXISTS (SELECT 1 FROM SndCNDNDetail cd JOIN SndCNDN c ON c.DOC_ID = cd.DOC_ID WHERE cd.INV_ID = i.DOC_ID AND cd.PROD_ID = l.PROD_ID AND IFNULL(cd.BATCH_ID, '') = IFNULL(l.BATCH_ID, '') AND c.REASON_ID = ?) " & _
                    "ORDER BY s.ACC_NAME, i.DOC_DATE, i.DOC_ID, l.LINE_NO", strLocId, dtFrom, dtTo, strReasonId & "")
                ' The query returns CHK as the text 'FALSE'. BooleanChk replaces it with a real
                ' Boolean column before the form receives the set.
                Return BooleanChk(ds)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>CHK as a Boolean column, so the grid shows a check box and "chk=TRUE" filters it.</summary>
        Private Function BooleanChk(ByVal ds As DataSet) As DataSet
            Dim dt As DataTable = ds.Tables(0)
            ' A column's DataType can only change while the table holds no data, so the empty
            ' clone gets the new type first and the rows are copied in afterwards.
            Dim dtNew As DataTable = dt.Clone()
            dtNew.Columns("CHK").DataType = GetType(Boolean)
            For Each dr As DataRow In dt.Rows
                dtNew.ImportRow(dr)
            Next
            ' Each row is set to False whatever the copied text became, so a freshly loaded list
            ' starts with nothing ticked.
            For Each dr As DataRow In dtNew.Rows
                dr("CHK") = False
            Next
            ' The new table keeps the clone's name (InvoiceDtls) and is added last. With a single
            ' table it is still Tables(0).
            ds.Tables.Remove(dt)
            ds.Tables.Add(dtNew)
            Return ds
        End Function

        ''' <summary>
        ''' Saves one note a supplier from the ticked lines (table 0 of dsLines): "... Saved Successfully".
        ''' </summary>
        Public Function InsertCNDN(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strSubType As String, _
                                   ByVal strYear As String, ByVal dtDocDate As Date, ByVal strRemarks As String, ByVal strUserId As String, ByVal strReasonId As String, _
                                   ByVal strRefNo As String, ByVal strRefDate As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal dsLines As DataSet) As String
            Try
                Dim dtLines As DataTable = dsLines.Tables(0)
                ' An empty selection returns a message without opening the database.
                If dtLines.Rows.Count = 0 Then Return "No invoice line selected"
                ' Only the type CRNT counts as a credit note; any other type is a debit note. This
                ' choice sets DR_CR to 'C' or 'D', sets the side passed to PostNote and picks the
                ' word used in the returned message.
                Dim blnCN As Boolean = (strDocType = "CRNT")
                Dim objRefDate As Object = DBNull.Value
                Dim dtParsed As Date
                ' A blank or unparsable reference date is stored as NULL instead of failing the
                ' save.
                If Trim(strRefDate & "") <> "" AndAlso Date.TryParse(strRefDate, dtParsed) Then objRefDate = dtParsed
                Dim lstSuppliers As New List(Of String)
                ' Collects each distinct ACC_ID in the order first met, giving one note per entry.
                ' Appending & "" turns a DBNull id into "".
                For Each dr As DataRow In dtLines.Rows
                    If Not lstSuppliers.Contains(dr("ACC_ID") & "") Then lstSuppliers.Add(dr("ACC_ID") & "")
                Next
                Dim lstNos As New List(Of String)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each strSupp As String In lstSuppliers
                            ' A line without a manufacturer fails the whole save. The transaction
                            ' is never committed, so notes already written for earlier suppliers
                            ' in this loop are undone too.
                            If strSupp = "" Then Throw New ApplicationException("No supplier (manufacturer) for a product of the claim")
                            ' Doubling the quotes keeps the DataTable.Select filter valid when an
                            ' id contains an apostrophe.
                            Dim drs() As DataRow = dtLines.Select("ACC_ID = '" & strSupp.Replace("'", "''") & "'")
                            Dim dblValue As Double = 0, dblCgst As Double = 0, dblSgst As Double = 0, dblIgst As Double = 0, dblTotal As Double = 0
                            For Each dr As DataRow In drs
                                ' Val reads an empty or non-numeric cell as 0, so a missing amount
                                ' adds nothing instead of throwing.
                                dblValue += Val(dr("value") & "") : dblCgst += Val(dr("CGSTAMT") & "") : dblSgst += Val(dr("SGSTAMT") & "") : dblIgst += Val(dr("IGSTAMT") & "")
                                dblTotal += Val(dr("DOCVALUE") & "")
                            Next
                            ' The next number is the highest DOC_NO for the company, location and
                            ' type, plus one, or 1 when there is none. The read runs on the same
                            ' connection inside the transaction, so a later supplier in this loop
                            ' sees the note just inserted. Example: location L01, type XX and MAX
                            ' 41 give DOC_ID L01/XX/000042 and USER_DOC_NO XX/000042.
                            Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", strCompId, strLocId, strDocType))
                            Dim strDocId As String = strLocId & "/" & strDocType & "/" & Format(intNo, "000000")
                            Dim strUserNo As String = strDocType & "/" & Format(intNo, "000000")
                            ' DUE_DATE is set to the document date, STATUS to 'N', and DOC_AMT to
                            ' the total including GST.
                            Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE, " & _
                                "ORDER_REF_NO, ORDER_REF_DATE, REMARKS, STATUS, DR_CR, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?, ?)", _
                                strDocId, strCompId, strLocId, strLobId, strDocType, strSubType, intNo, strUserNo, dtDocDate.Date, strSupp, dblTotal, dtDocDate.Date, strRefNo & "", objRefDate, _
                                strRemarks & "", IIf(blnCN, "C", "D"), strUserId, Now)
                            ' EXCHANGE_RATE falls back to 1 when the text is blank, zero or
                            ' non-numeric, because Val returns 0 for those.
                            Db.Execute(cn, "INSERT INTO SndCNDN (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, REASON_ID, GL_ACC_ID, REF_NO, REF_DATE, BASE_AMOUNT, CGST_AMT, SGST_AMT, IGST_AMT, " & _
                                "DOC_VALUE, STATUS, CURRENCY, EXCHANGE_RATE, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, 'GG00000013', ?, ?, ?, ?, ?, ?, ?, 'CS', ?, ?, ?, ?)", _
                                strDocId, strCompId, strLocId, strLobId, strSupp, strReasonId & "", strRefNo & "", objRefDate, dblValue, dblCgst, dblSgst, dblIgst, dblTotal, strCurrency & "", _
                                IIf(Val(strExchangeRate & "") = 0, 1, Val(strExchangeRate & "")), strUserId, Now)
                            ' SEQ_ID counts from 1 within each note; Docsource later orders by it
                            ' and uses it as uid.
                            Dim intSeq As Integer = 0
                            For Each dr As DataRow In drs
                                intSeq += 1
                                ' The free billed quantity fills both QTY and FREE_QTY, and PTD
                                ' fills both INV_RATE and NEW_RATE. TAX_AMT is the sum of the
                                ' three GST amounts. Docsource reads QTY, NEW_RATE and the stored
                                ' rates back, so reloaded amounts recompute the same way.
                                Db.Execute(cn, "INSERT INTO SndCNDNDetail (DOC_ID, SEQ_ID, INV_ID, PROD_ID, BATCH_ID, QTY, FREE_QTY, INV_RATE, NEW_RATE, VALUE, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, " & _
                                    "TAX_AMT, NET_VALUE, MRP, PTS) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strDocId, intSeq, dr("INV_ID") & "", dr("PROD_ID") & "", dr("BATCH_ID") & "", _
                                    Val(dr("FREE_BILLED_QTY") & ""), Val(dr("FREE_BILLED_QTY") & ""), Val(dr("PTD") & ""), Val(dr("PTD") & ""), Val(dr("value") & ""), Val(dr("CGST") & ""), Val(dr("SGST") & ""), _
                                    Val(dr("IGST") & ""), Val(dr("CGSTAMT") & ""), Val(dr("SGSTAMT") & ""), Val(dr("IGSTAMT") & ""), Val(dr("CGSTAMT") & "") + Val(dr("SGSTAMT") & "") + Val(dr("IGSTAMT") & ""), _
                                    Val(dr("DOCVALUE") & ""), Val(dr("MRP") & ""), Val(dr("PTS") & ""))
                            Next
                            ' WriteElements, PostNote and WritePrintRows run on this connection
                            ' before the commit, so a failure in any of them undoes the whole
                            ' save.
                            WriteElements(cn, strDocId, dblValue, dblCgst, dblSgst, dblIgst, dblTotal)
                            bsCDMiscelleanous.PostNote(cn, strDocId, blnCN, strCompId, strLobId, strLocId, dtDocDate, strSupp, "GG00000013", dblValue, dblCgst, dblSgst, dblIgst, dblTotal, strRemarks)
                            bsCDMiscelleanous.WritePrintRows(cn, strDocId)
                            lstNos.Add(strUserNo)
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' Lists every saved note number, comma separated. Two suppliers give, for example,
                ' "Debit Note No : XX/000042, XX/000043 Saved Successfully".
                Return IIf(blnCN, "Credit", "Debit") & " Note No : " & String.Join(", ", lstNos) & " Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The note's billing elements (gross, GST, net), as the tax dialog (FrmTax) lists them.</summary>
        Friend Shared Sub WriteElements(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String, ByVal dblValue As Double, ByVal dblCgst As Double, ByVal dblSgst As Double, ByVal dblIgst As Double, ByVal dblTotal As Double)
            ' Each entry holds the element id, description, position and amount, in the order the
            ' dialog shows them.
            Dim objEls As Object()() = {New Object() {bsBilling.EL_GROSS, "GROSS VALUE", "1", dblValue}, New Object() {"07", "CGST", "2", dblCgst}, _
                                        New Object() {"08", "SGST", "3", dblSgst}, New Object() {"09", "IGST", "4", dblIgst}, New Object() {bsBilling.EL_NET, "NET VALUE", "5", dblTotal}}
            For Each objEl As Object() In objEls
                ' Gross and net are always written; a GST element with a zero amount is skipped. A
                ' claim with IGST 0 therefore writes four rows. NET_VAL holds the note total on
                ' every row.
                If CDbl(objEl(3)) = 0 AndAlso objEl(0) <> bsBilling.EL_GROSS AndAlso objEl(0) <> bsBilling.EL_NET Then Continue For
                Db.Execute(cn, "INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, BASIS4CAL, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES (?, ?, ?, ?, 'A', 0, ?, 'A', ?)", _
                    strDocId, objEl(0), objEl(1), objEl(2), objEl(3), dblTotal)
            Next
        End Sub

        ''' <summary>The claim notes of the type and number, with the form's own conditions (table CNDN).</summary>
        Public Function OpenCNDN(ByVal strDocType As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strDocNo As String, ByVal strWhere As String) As DataSet
            Try
                ' IFNULL(LOB_ID, ?) = ? lets a document with no LOB match any division. A blank
                ' number becomes the % wildcard, so every number matches; otherwise the text is
                ' used as the LIKE pattern. SqlDates adds the form's date conditions from
                ' strWhere. Results run newest first by DOC_NO.
                Return Db.GetDataSet("CNDN", "SELECT SndDocument.LOC_ID, SndDocument.LOB_ID, SndCNDN.ACC_ID, SndDocument.DOC_ID, SndCNDN.REASON_ID AS reason_id, SndDocument.DOC_TYPE AS Doc_type, " & _
                    "SndDocument.DOC_SUB_TYPE AS Doc_sub_type, a.ACC_CODE, a.ACC_NAME, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, SndCNDN.REF_NO AS Ref_no, SndCNDN.REF_DATE AS Ref_date, " & _
                    "IFNULL(r.REASON_NAME, '') AS REASON_NAME, SndCNDN.DOC_VALUE, IFNULL(SndDocument.REMARKS, '') AS Remarks FROM SndDocument JOIN SndCNDN ON SndCNDN.DOC_ID = SndDocument.DOC_ID " & _
                    "LEFT JOIN SndAccounts a ON a.ACC_ID = SndCNDN.ACC_ID LEFT JOIN SndHoReason r ON r.REASON_ID = SndCNDN.REASON_ID " & _
                    "WHERE SndDocument.DOC_TYPE = ? AND SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND IFNULL(SndDocument.LOB_ID, ?) = ? AND SndDocument.DOC_SUB_TYPE = 'CS' " & _
                    "AND SndDocument.USER_DOC_NO LIKE ? " & bsCDMiscelleanous.SqlDates(strWhere) & " ORDER BY SndDocument.DOC_NO DESC", _
                    strDocType & "", strCompId, strLocId, strLobId, strLobId, IIf(Trim(strDocNo & "") = "", "%", strDocNo))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The lines a claim note was raised on (table cndndtls), in the columns of the claim grid.</summary>
        Public Function Docsource(ByVal strDocId As String) As DataSet
            Try
                ' Fills the same template from a saved note: NEW_RATE, QTY and the stored GST
                ' rates. The note DOC_ID serves as both DOC_ID and cndnid, and SEQ_ID as uid.
                ' Value, tax and DOCVALUE are recomputed from these.
                Dim strCols As String = String.Format(LINE_COLS, "c.DOC_ID", "IFNULL(l.NEW_RATE, 0)", "IFNULL(l.QTY, 0)", "IFNULL(l.CGST, 0)", "IFNULL(l.SGST, 0)", "IFNULL(l.IGST, 0)", "c.DOC_ID", "l.SEQ_ID")
                ' Saved lines arrive ticked and carry the note's supplier, not the product's
                ' current MFG_ID. CHK stays text here because BooleanChk is not applied.
                strCols = strCols.Replace("'FALSE' AS CHK", "'TRUE' AS CHK").Replace("IFNULL(p.MFG_ID, '') AS ACC_ID", "c.ACC_ID AS ACC_ID")
                Dim ds As DataSet = Db.GetDataSet("cndndtls", "SELECT " & strCols & "FROM SndCNDNDetail l JOIN SndCNDN c ON c.DOC_ID = l.DOC_ID JOIN SndDocument i ON i.DOC_ID = l.INV_ID " & _
                    "LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID LEFT JOIN SndAccounts s ON s.ACC_ID = c.ACC_ID WHERE l.DOC_ID = ? ORDER BY l.SEQ_ID", strDocId & "")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

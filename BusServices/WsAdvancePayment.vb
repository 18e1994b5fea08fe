' Supports the advance-payment screen from choosing invoices to the saved payment.
' frmAdvancePayment_Load lists an agent's invoices not yet in any advance payment, or the invoiced
' products for the incentive screen. GetProduct and GetProductDetails give a chosen invoice's
' lines with computed values, the advance % in force and the agent's cash discount. CmdSave_Click
' writes the SndAdvancePay header and its SndAdvancePayDtls lines in one transaction.
' CmdFind_Click and GetAdvPaymentDetails reload saved payments; the header they return carries
' AdvancePay_ID as text, which is what makes CmdSave_Click update instead of insert.
Namespace WsAdvancePayment

    ''' <summary>
    ''' Advance payments to an agent on invoiced products (SndAdvancePay, SndAdvancePayDtls): the invoice
    ''' lines' sale and net values, the advance % of the BDSS master, the cash discount and the advance
    ''' paid. Also gives the invoices and products the incentive screen picks from.
    ''' </summary>
    Partial Public Class WsAdvancePayment

        ''' <summary>The agent's invoices (DOC_TYPE IN) between the dates, at the location and team when given:
        ''' for "Incentive" the products invoiced (table Invoice: prod_ID, prod_name), else the invoices not yet
        ''' in an advance payment (table Invoice: DOC_ID, USER_DOC_NO).</summary>
        Public Function frmAdvancePayment_Load(ByVal strLocId As Object, ByVal strLobId As Object, ByVal dtmFrom As Date, ByVal dtmTo As Date, ByVal strAccId As Object, ByVal strType As String) As DataSet
            Try
                ' A missing location or team becomes "", which turns its filter in strWhere off. A
                ' DBNull also passes through If, and its ToString is "" too.
                Dim strLoc As String = If(strLocId, "").ToString, strLob As String = If(strLobId, "").ToString
                ' Each optional filter needs its value twice, so the arguments run: account, from,
                ' to, location twice, team twice. date() drops the time of day, so both end dates
                ' are inclusive.
                Dim strWhere As String = "m.DOC_TYPE = 'IN' AND m.ACC_ID = ? AND date(m.DOC_DATE) >= date(?) AND date(m.DOC_DATE) <= date(?) AND (? = '' OR m.LOC_ID = ?) AND (? = '' OR m.LOB_ID = ?)"
                If strType = "Incentive" Then
                    ' DISTINCT gives each product once however many lines or invoices hold it. The
                    ' LEFT JOIN keeps products missing from SndHoProduct, with a null name.
                    Return Db.GetDataSet("Invoice", "SELECT DISTINCT d.PROD_ID AS prod_ID, p.PROD_NAME AS prod_name FROM SndDocument m JOIN SndDocDetail d ON d.DOC_ID = m.DOC_ID " & _
                        "LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE " & strWhere & " ORDER BY p.PROD_NAME", _
                        If(strAccId, "").ToString, dtmFrom.Date, dtmTo.Date, strLoc, strLoc, strLob, strLob)
                End If
                ' NOT EXISTS drops an invoice once any of its lines is in any advance payment, so
                ' an invoice with one paid line is no longer offered, even for its other products.
                ' USER_DOC_NO falls back to the DOC_ID.
                Return Db.GetDataSet("Invoice", "SELECT m.DOC_ID, IFNULL(m.USER_DOC_NO, m.DOC_ID) AS USER_DOC_NO FROM SndDocument m WHERE " & strWhere & _
                    " AND NOT EXISTS (SELECT 1 FROM SndAdvancePayDtls a WHERE a.DOC_ID = m.DOC_ID) ORDER BY m.DOC_DATE, m.DOC_ID", _
                    If(strAccId, "").ToString, dtmFrom.Date, dtmTo.Date, strLoc, strLoc, strLob, strLob)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The products of the invoice (table Products: PROD_ID, PROD_NAME).</summary>
        Public Function GetProduct(ByVal strDocId As Object) As DataSet
            Try
                Return Db.GetDataSet("Products", "SELECT DISTINCT d.PROD_ID, p.PROD_NAME FROM SndDocDetail d LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.DOC_ID = ? ORDER BY p.PROD_NAME", If(strDocId, "").ToString)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The ids of a list written as ('A','B').</summary>
        Friend Shared Function Ids(ByVal strList As String) As List(Of String)
            Dim lst As New List(Of String)
            ' Example: "('A', 'B')" loses its parentheses and outer spaces and splits into "'A'"
            ' and " 'B'". Each part is trimmed of spaces and quotes to A and B. Nothing or "()"
            ' gives an empty list.
            For Each strPart As String In If(strList, "").Trim("(", ")", " ").Split(","c)
                Dim strId As String = strPart.Trim().Trim("'"c)
                If strId <> "" Then lst.Add(strId)
            Next
            Return lst
        End Function

        ''' <summary>The invoice's lines of the listed products (table Productdtls, with the master's ADVANCE %) and the
        ''' agent's cash discount % (table ORDER: CASH_DISCPER).</summary>
        Public Function GetProductDetails(ByVal strDocId As Object, ByVal strProducts As String, ByVal strAccId As Object) As DataSet
            Try
                Dim lstParams As New List(Of Object)
                lstParams.Add(If(strDocId, "").ToString)
                ' One placeholder is built per product id so that each id is bound as a parameter.
                ' The document id went in first because its placeholder precedes the IN list.
                Dim strIn As String = ""
                For Each strId As String In Ids(strProducts)
                    strIn &= If(strIn = "", "?", ", ?")
                    lstParams.Add(strId)
                Next
                ' With no ids the list becomes IN (''), which keeps the SQL valid and matches only
                ' a blank product id.
                If strIn = "" Then strIn = "''"
                ' Per line, SALES_AMT is quantity times rate less DISC_PER %, and NET_AMT adds
                ' TAX_AMT; e.g. 10 times 50 with no discount and tax 90 gives 500 and 590. ADVANCE
                ' comes from the agent's commission master with the highest COMMISSION_ID whose
                ' period covers the invoice date and lists the product, else 0. EXCESS_SHORT_AMT 0
                ' and ADD_SUB '+' are starting values for the screen.
                Dim ds As DataSet = Db.GetDataSet("Productdtls", "SELECT m.DOC_ID, IFNULL(m.USER_DOC_NO, m.DOC_ID) AS USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, d.RATE, " & _
                    "ROUND(d.RATE * (1 - IFNULL(d.DISC_PER, 0) / 100), 4) AS DISC_PRICE, ROUND(d.QTY * d.RATE * (1 - IFNULL(d.DISC_PER, 0) / 100), 2) AS SALES_AMT, IFNULL(d.TAX_AMT, 0) AS ELE_VALUE, " & _
                    "ROUND(d.QTY * d.RATE * (1 - IFNULL(d.DISC_PER, 0) / 100), 2) + IFNULL(d.TAX_AMT, 0) AS NET_AMT, " & _
                    "IFNULL((SELECT cd.ADVANCE FROM SndCommission c JOIN SndCommissionDetails cd ON cd.COMMISSION_ID = c.COMMISSION_ID WHERE c.ACC_ID = m.ACC_ID AND cd.PROD_ID = d.PROD_ID " & _
                    "AND date(c.FROM_DATE) <= date(m.DOC_DATE) AND date(c.TO_DATE) >= date(m.DOC_DATE) ORDER BY c.COMMISSION_ID DESC LIMIT 1), 0) AS ADVANCE, 0 AS EXCESS_SHORT_AMT, '+' AS ADD_SUB " & _
                    "FROM SndDocument m JOIN SndDocDetail d ON d.DOC_ID = m.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE m.DOC_ID = ? AND d.PROD_ID IN (" & strIn & ") ORDER BY d.LINE_NO", _
                    lstParams.ToArray())
                ' MAX folds the account's rows into one, and IFNULL makes it 0 when the account is
                ' unknown or has no cash discount, so table ORDER always has exactly one row.
                Db.Fill(ds, "ORDER", "SELECT IFNULL(MAX(CASH_DISC), 0) AS CASH_DISCPER FROM SndAccounts WHERE ACC_ID = ?", If(strAccId, "").ToString)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves Header (one row; AdvancePay_ID empty for a new one) and Details. Returns the message shown.</summary>
        Public Function CmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(0)
                Dim dtLines As DataTable = dsDetails.Tables("Details")
                If dtLines.Rows.Count = 0 Then Return "Add at least one invoice product to the list."
                ' An existing payment is recognised only by a non-empty AdvancePay_ID; a header
                ' without that column, or with null or "", is saved as new.
                Dim blnNew As Boolean = Not drHead.Table.Columns.Contains("AdvancePay_ID") OrElse IsDBNull(drHead("AdvancePay_ID")) OrElse drHead("AdvancePay_ID").ToString = ""
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If blnNew Then
                            Db.Execute(cn, "INSERT INTO SndAdvancePay (ACC_ID, DOC_DATE, TOTALSALE_AMT, TOTALNET_AMT, TOTALCOMM_AMT, TOTALCASHDISC_AMT, TOTALADV_AMT) VALUES (?, ?, ?, ?, ?, ?, ?)", _
                                drHead("ACC_ID"), CDate(drHead("DOC_DATE")).Date, drHead("TotalSale_Amt"), drHead("TotalNet_Amt"), drHead("TotalComm_Amt"), drHead("TotalCashDisc_Amt"), drHead("TotalAdv_Amt"))
                            ' last_insert_rowid reads the id SQLite gave the header on this
                            ' connection, so it must run before any other insert on cn.
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            ' An edited header is expected in the shape GetAdvPaymentDetails
                            ' returns, hence the TotalSaleAmt-style names read below rather than
                            ' the TotalSale_Amt names used for a new one. The agent and date of an
                            ' existing payment stay as stored.
                            lngId = CLng(drHead("AdvancePay_ID"))
                            Db.Execute(cn, "UPDATE SndAdvancePay SET TOTALSALE_AMT = ?, TOTALNET_AMT = ?, TOTALCOMM_AMT = ?, TOTALCASHDISC_AMT = ?, TOTALADV_AMT = ? WHERE ADVANCEPAY_ID = ?", _
                                drHead("TotalSaleAmt"), drHead("TotalNetAmt"), drHead("TotalCommnAmt"), drHead("TotalCashDiscAmt"), drHead("TotalAdvanceAmt"), lngId)
                            ' The lines are replaced as a whole, so lines removed on screen
                            ' disappear and saving again does not duplicate them.
                            Db.Execute(cn, "DELETE FROM SndAdvancePayDtls WHERE ADVANCEPAY_ID = ?", lngId)
                        End If
                        For Each dr As DataRow In dtLines.Rows
                            ' A Deleted row's current values cannot be read, so indexing it would
                            ' throw; skipping it also leaves it out of the saved lines.
                            If dr.RowState = DataRowState.Deleted Then Continue For
                            ' Only the editable commission, cash-discount, excess/short and
                            ' advance figures go through Val, so blanks there are stored as 0; the
                            ' other fields are stored as given.
                            Db.Execute(cn, "INSERT INTO SndAdvancePayDtls (ADVANCEPAY_ID, DOC_ID, PROD_ID, QTY, RATE, DISC_PRICE, SALES_AMT, ELE_VALUE, NET_AMT, COMMISSION_PER, COMMISSION_AMT, CASH_DISC, CHQ_NO, RECEIPT_DATE, ADD_SUB, EXCESS_SHORT_AMT, ADVANCE_AMT) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", lngId, dr("DOC_ID"), dr("PROD_ID"), dr("QTY"), dr("RATE"), dr("DISC_PRICE"), dr("SALES_AMT"), dr("ELE_VALUE"), _
                                dr("NET_AMT"), Val(dr("COMMISSION_PER").ToString), Val(dr("COMMISSION_AMT").ToString), Val(dr("CASH_DISC").ToString), dr("CHQ_NO"), dr("RECEIPT_DATE"), dr("ADD_SUB"), _
                                Val(dr("EXCESS_SHORT_AMT").ToString), Val(dr("ADVANCE_AMT").ToString))
                        Next
                        ' A failure on any line leaves this commit unreached, and disposing the
                        ' transaction rolls back header and lines together.
                        tx.Commit()
                    End Using
                End Using
                Return "Advance Payment Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's advance payments (all agents when none is given), table AdvPayment.</summary>
        Public Function CmdFind_Click(ByVal strAccId As Object) As DataSet
            Try
                Dim strAcc As String = If(strAccId, "").ToString
                ' A blank account matches every payment through (? = '' OR ...).
                Return Db.GetDataSet("AdvPayment", "SELECT a.ADVANCEPAY_ID AS AdvancePay_ID, a.ACC_ID, c.ACC_NAME, a.DOC_DATE AS AdvPayment_Date, a.TOTALADV_AMT AS TotalAdvanceAmt " & _
                    "FROM SndAdvancePay a LEFT JOIN SndAccounts c ON c.ACC_ID = a.ACC_ID WHERE (? = '' OR a.ACC_ID = ?) ORDER BY a.DOC_DATE, a.ADVANCEPAY_ID", strAcc, strAcc)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One advance payment: Header (totals under the names the screen lists) and Details.</summary>
        Public Function GetAdvPaymentDetails(ByVal strAccId As String, ByVal objId As Object) As DataSet
            Try
                ' The id is cast to text so the header can be handed back to CmdSave_Click, which
                ' tests it for "" and converts it with CLng.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT CAST(a.ADVANCEPAY_ID AS TEXT) AS AdvancePay_ID, a.ACC_ID, c.ACC_NAME, a.DOC_DATE, a.TOTALSALE_AMT AS TotalSaleAmt, a.TOTALNET_AMT AS TotalNetAmt, " & _
                    "a.TOTALCOMM_AMT AS TotalCommnAmt, a.TOTALCASHDISC_AMT AS TotalCashDiscAmt, a.TOTALADV_AMT AS TotalAdvanceAmt FROM SndAdvancePay a LEFT JOIN SndAccounts c ON c.ACC_ID = a.ACC_ID WHERE a.ADVANCEPAY_ID = ?", objId)
                ' LEFT JOINs keep lines whose invoice or product row is missing, with nulls in
                ' those columns.
                Db.Fill(ds, "Details", "SELECT CAST(d.ADVANCEPAY_ID AS TEXT) AS ADVANCEPAY_ID, d.DOC_ID, IFNULL(m.USER_DOC_NO, d.DOC_ID) AS USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, d.RATE, d.DISC_PRICE, " & _
                    "d.SALES_AMT, d.ELE_VALUE, d.NET_AMT, d.COMMISSION_PER, d.COMMISSION_AMT, d.CASH_DISC, d.CHQ_NO, d.RECEIPT_DATE, d.ADD_SUB, d.EXCESS_SHORT_AMT, d.ADVANCE_AMT " & _
                    "FROM SndAdvancePayDtls d LEFT JOIN SndDocument m ON m.DOC_ID = d.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.ADVANCEPAY_ID = ?", objId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

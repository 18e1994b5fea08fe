' Builds and keeps agent incentives on invoiced products, all through Db with no instance state.
' GetProductDetails lists invoice lines not yet in any saved incentive. For each line it looks up
' the commission scheme's TDS, GST, incentive % and targets, and adds an unticked chk column.
' CmdSave_Click takes a Header row and Details lines and writes them in one transaction, inserting
' a new header or replacing an old one's lines. CmdFind_Click lists saved incentives.
' GetIncentiveDetails reloads one of them with every line ticked.
Namespace WSCommissionIncentive

    ''' <summary>
    ''' Incentives to an agent on invoiced products (SndCommissionIncentive, SndCommissionIncentiveDtls): the
    ''' incentive % of the BDSS master on the sale value, less TDS plus GST (the master's service tax).
    ''' </summary>
    Partial Public Class WSCommissionIncentive

        ''' <summary>The agent's invoice lines of the listed products between the dates that have an incentive %
        ''' and no incentive yet (table Productdtls; chk false).</summary>
        Public Function GetProductDetails(ByVal strProducts As String, ByVal strAccId As Object, ByVal dtmFrom As Date, ByVal dtmTo As Date) As DataSet
            Try
                ' One ? placeholder is added per id that Ids yields, with the id pushed in the
                ' same order; for three ids strIn becomes "?, ?, ?". Account and dates are
                ' appended after, matching the SQL's order of ? marks.
                Dim lstParams As New List(Of Object)
                Dim strIn As String = ""
                For Each strId As String In WsAdvancePayment.WsAdvancePayment.Ids(strProducts)
                    strIn &= If(strIn = "", "?", ", ?")
                    lstParams.Add(strId)
                Next
                ' With no ids the query becomes IN (''), so it runs and returns an empty table
                ' (unless a PROD_ID is empty text) instead of failing on IN ().
                If strIn = "" Then strIn = "''"
                lstParams.Add(If(strAccId, "").ToString)
                ' Only the day is passed; Db writes it as yyyy-MM-dd 00:00:00, and date() compares
                ' whole days, so both ends are inclusive.
                lstParams.Add(dtmFrom.Date)
                lstParams.Add(dtmTo.Date)
                ' strTerm is the shared tail of six correlated subqueries. For each line, it picks
                ' the agent's scheme that covers the invoice date and lists the product; the
                ' highest COMMISSION_ID wins when schemes overlap.
                Dim strTerm As String = "FROM SndCommission c JOIN SndCommissionDetails cd ON cd.COMMISSION_ID = c.COMMISSION_ID WHERE c.ACC_ID = m.ACC_ID AND cd.PROD_ID = d.PROD_ID " & _
                    "AND date(c.FROM_DATE) <= date(m.DOC_DATE) AND date(c.TO_DATE) >= date(m.DOC_DATE) ORDER BY c.COMMISSION_ID DESC LIMIT 1"
                ' SALES_AMT is net of line discount; for example, 10 × 25 × (1 − 4/100) = 240.00.
                ' A line with no matching scheme still appears with 0 TDS, GST and incentive % and
                ' a NULL remark. NOT EXISTS hides lines already saved under any incentive.
                Dim ds As DataSet = Db.GetDataSet("Productdtls", "SELECT m.DOC_ID, IFNULL(m.USER_DOC_NO, m.DOC_ID) AS USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, d.RATE, " & _
                    "ROUND(d.QTY * d.RATE * (1 - IFNULL(d.DISC_PER, 0) / 100), 2) AS SALES_AMT, IFNULL((SELECT c.TDS " & strTerm & "), 0) AS TDS, IFNULL((SELECT c.SERVICETAX " & strTerm & "), 0) AS GST_TAX, " & _
                    "IFNULL((SELECT cd.INCENTIVE " & strTerm & "), 0) AS INC_PER, IFNULL((SELECT cd.TARGET_QTY " & strTerm & "), 0) AS TGT_QTY, IFNULL((SELECT cd.TARGET_VALUE " & strTerm & "), 0) AS TGT_VALUE, " & _
                    "(SELECT cd.TARGET_REMARKS " & strTerm & ") AS TGT_REMARKS " & _
                    "FROM SndDocument m JOIN SndDocDetail d ON d.DOC_ID = m.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                    "WHERE d.PROD_ID IN (" & strIn & ") AND m.DOC_TYPE = 'IN' AND m.ACC_ID = ? AND date(m.DOC_DATE) >= date(?) AND date(m.DOC_DATE) <= date(?) " & _
                    "AND NOT EXISTS (SELECT 1 FROM SndCommissionIncentiveDtls i WHERE i.DOC_ID = m.DOC_ID AND i.PROD_ID = d.PROD_ID) ORDER BY m.DOC_DATE, m.DOC_ID, d.LINE_NO", lstParams.ToArray())
                Dim dt As DataTable = ds.Tables("Productdtls")
                dt.Columns.Add("chk", GetType(Boolean)).SetOrdinal(0)
                For Each dr As DataRow In dt.Rows
                    dr("chk") = False
                Next
                ' Marks the rows unchanged, so adding chk does not leave every row Modified.
                dt.AcceptChanges()
                Return ds
            Catch ex As Exception
                ' Rewrapping keeps only the message; the original exception type and stack trace
                ' are dropped.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves Header (one row; COMMISSIONINCENTIVE_ID empty for a new one) and the ticked Details. Returns the message shown.</summary>
        Public Function CmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                ' Header must hold a row; an empty one fails here and reaches the caller as
                ' ApplicationException.
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(0)
                Dim dtLines As DataTable = dsDetails.Tables("Details")
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If IsDBNull(drHead("COMMISSIONINCENTIVE_ID")) OrElse drHead("COMMISSIONINCENTIVE_ID").ToString = "" Then
                            Db.Execute(cn, "INSERT INTO SndCommissionIncentive (ACC_ID, DOC_DATE, TOTALQTY, TOTALSALEAMT, TOTALINCAMT, TOTALTDS, TOTALNETAMT, TOTALGSTAMT) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                                drHead("ACC_ID"), CDate(drHead("DOC_DATE")).Date, drHead("TotalQty"), drHead("TotalSaleAmt"), drHead("TotalIncAmt"), drHead("TotalTDS"), drHead("TotalNetAmt"), drHead("TotalGSTAmt"))
                            ' The row just inserted is read back by its rowid on the same
                            ' connection and used as the header id for every line below.
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            ' An existing header keeps its ACC_ID and DOC_DATE; only the totals
                            ' change. Its old lines are deleted, so the loop below replaces the
                            ' whole set.
                            lngId = CLng(drHead("COMMISSIONINCENTIVE_ID"))
                            Db.Execute(cn, "UPDATE SndCommissionIncentive SET TOTALQTY = ?, TOTALSALEAMT = ?, TOTALINCAMT = ?, TOTALTDS = ?, TOTALNETAMT = ?, TOTALGSTAMT = ? WHERE COMMISSIONINCENTIVE_ID = ?", _
                                drHead("TotalQty"), drHead("TotalSaleAmt"), drHead("TotalIncAmt"), drHead("TotalTDS"), drHead("TotalNetAmt"), drHead("TotalGSTAmt"), lngId)
                            Db.Execute(cn, "DELETE FROM SndCommissionIncentiveDtls WHERE COMMISSIONINCENTIVE_ID = ?", lngId)
                        End If
                        ' Every Details row is inserted; chk is not read, so the caller passes
                        ' only the lines to keep. Lines left out drop out of the incentive and
                        ' show up again in GetProductDetails.
                        For Each dr As DataRow In dtLines.Rows
                            Db.Execute(cn, "INSERT INTO SndCommissionIncentiveDtls (COMMISSIONINCENTIVE_ID, DOC_ID, PROD_ID, QTY, RATE, SALES_AMT, TDS, GST_TAX, INC_PER, INC_AMT, TGT_QTY, TGT_VALUE, TGT_REMARKS) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", lngId, dr("DOC_ID"), dr("PROD_ID"), dr("QTY"), dr("RATE"), dr("SALES_AMT"), dr("TDS"), dr("GST_TAX"), dr("INC_PER"), _
                                dr("INC_AMT"), dr("TGT_QTY"), dr("TGT_VALUE"), dr("TGT_REMARKS"))
                        Next
                        ' Header and lines commit together; an exception before this point leaves
                        ' nothing committed.
                        tx.Commit()
                    End Using
                End Using
                Return "Commission Incentive Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's incentives (all agents when none is given), table Incentive.</summary>
        Public Function CmdFind_Click(ByVal strAccId As Object) As DataSet
            Try
                ' Nothing or "" lists all agents through the "? = ''" term.
                Dim strAcc As String = If(strAccId, "").ToString
                Return Db.GetDataSet("Incentive", "SELECT i.COMMISSIONINCENTIVE_ID AS CommissionIncentive_ID, i.ACC_ID, c.ACC_NAME, i.DOC_DATE, i.TOTALINCAMT AS TotalInc, i.TOTALNETAMT AS TotalNetPayable " & _
                    "FROM SndCommissionIncentive i LEFT JOIN SndAccounts c ON c.ACC_ID = i.ACC_ID WHERE (? = '' OR i.ACC_ID = ?) ORDER BY i.DOC_DATE, i.COMMISSIONINCENTIVE_ID", strAcc, strAcc)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One incentive: Header (totals under the names the screen lists) and Details (all ticked).</summary>
        Public Function GetIncentiveDetails(ByVal strAccId As String, ByVal objId As Object) As DataSet
            Try
                ' The id comes back as text, which CmdSave_Click tests for "". Totals use the
                ' screen's names (TotalInc, TotalNetPayable …), while CmdSave_Click reads
                ' TotalIncAmt, TotalNetAmt and so on, so the caller maps them.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT CAST(i.COMMISSIONINCENTIVE_ID AS TEXT) AS COMMISSIONINCENTIVE_ID, i.ACC_ID, c.ACC_NAME, i.DOC_DATE, i.TOTALQTY AS TotalQty, i.TOTALSALEAMT AS TOTALSALES, " & _
                    "i.TOTALINCAMT AS TotalInc, i.TOTALTDS AS TOTAlTDS, i.TOTALNETAMT AS TotalNetPayable, i.TOTALGSTAMT AS TotalGST FROM SndCommissionIncentive i LEFT JOIN SndAccounts c ON c.ACC_ID = i.ACC_ID WHERE i.COMMISSIONINCENTIVE_ID = ?", objId)
                ' Joining SndDocument with LEFT JOIN keeps a line whose invoice is gone, showing
                ' its DOC_ID as USER_DOC_NO and a NULL DOC_DATE.
                Db.Fill(ds, "Details", "SELECT CAST(d.COMMISSIONINCENTIVE_ID AS TEXT) AS COMMISSIONINCENTIVE_ID, d.DOC_ID, IFNULL(m.USER_DOC_NO, d.DOC_ID) AS USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, " & _
                    "d.QTY, d.RATE, d.SALES_AMT, d.TDS, d.GST_TAX, d.INC_PER, d.INC_AMT, d.TGT_QTY, d.TGT_VALUE, d.TGT_REMARKS FROM SndCommissionIncentiveDtls d LEFT JOIN SndDocument m ON m.DOC_ID = d.DOC_ID " & _
                    "LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.COMMISSIONINCENTIVE_ID = ?", objId)
                Dim dt As DataTable = ds.Tables("Details")
                ' chk goes after the id column and is ticked, since every saved line belongs to
                ' the incentive.
                dt.Columns.Add("chk", GetType(Boolean)).SetOrdinal(1)
                For Each dr As DataRow In dt.Rows
                    dr("chk") = True
                Next
                dt.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

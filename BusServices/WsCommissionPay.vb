' Works out and records the commission paid to an agent for one commission type. CmdView_Click
' lists the unpaid lines for the type, taking each line's rate, TDS and service tax from the
' master terms through Term and RateColumn. Finish then adds the tick column and the computed
' amounts. CmdSave_Click stores a payment header with the totals it is given and one detail row
' for each line passed in, after which the NOT EXISTS tests in CmdView_Click hide those lines.
' CmdFind_Click lists saved payments, and GetCommissionDetails reloads one through Finish with its
' stored amounts.
Namespace WsCommissionPay

    ''' <summary>
    ''' BDSS payment: the commission due to an agent for one commission type, on order BDSS lines (type 1)
    ''' or on invoices linked to them (other types), at the rate the BDSS master gives for the product and
    ''' order date, less TDS plus service tax; saved in SndCommissionPay / SndCommissionPayDtls.
    ''' </summary>
    Partial Public Class WsCommissionPay

        ''' <summary>The master's rate column for a commission type.</summary>
        Private Shared Function RateColumn(ByVal strTypeId As String) As String
            ' Val reads the type id as a number; 1 to 4 each pick their own column, and any other
            ' value, including empty text (read as 0), picks ADVANCE.
            Select Case Val(strTypeId)
                Case 1 : Return "ORDERBDS"
                Case 2 : Return "INVBDS"
                Case 3 : Return "PAYMENTCOMM"
                Case 4 : Return "INCENTIVE"
                Case Else : Return "ADVANCE"
            End Select
        End Function

        ''' <summary>SQL of the master term (column of SndCommission c / SndCommissionDetails cd) for the agent h.ACC_ID, product d.PROD_ID on d.ORDER_DATE.</summary>
        Private Shared Function Term(ByVal strColumn As String) As String
            ' The subquery refers to the outer aliases h (a header with ACC_ID) and d (a line with
            ' PROD_ID and ORDER_DATE), so it works only inside queries that use those names. Terms
            ' are chosen by the order date: when several periods cover that date the highest
            ' COMMISSION_ID wins, and when none does the value is 0. The column name is pasted
            ' into the SQL text, and in this class it always comes from a fixed name or from
            ' RateColumn.
            Return "IFNULL((SELECT " & strColumn & " FROM SndCommission c JOIN SndCommissionDetails cd ON cd.COMMISSION_ID = c.COMMISSION_ID " & _
                "WHERE c.ACC_ID = h.ACC_ID AND cd.PROD_ID = d.PROD_ID AND date(c.FROM_DATE) <= date(d.ORDER_DATE) AND date(c.TO_DATE) >= date(d.ORDER_DATE) " & _
                "ORDER BY c.COMMISSION_ID DESC LIMIT 1), 0)"
        End Function

        ''' <summary>Adds CHK (first) and the amounts BDS_AMT, TDS_AMT, ST_AMT worked from VALUE and the rates.</summary>
        Private Shared Function Finish(ByVal ds As DataSet, ByVal strTable As String, ByVal blnChecked As Boolean) As DataSet
            Dim dt As DataTable = ds.Tables(strTable)
            ' SetOrdinal(0) puts the tick column first.
            dt.Columns.Add("CHK", GetType(Boolean)).SetOrdinal(0)
            For Each strCol As String In New String() {"BDS_AMT", "TDS_AMT", "ST_AMT"}
                ' Lines from CmdView_Click have no amount columns and get them here; saved lines
                ' from GetCommissionDetails already carry them.
                If Not dt.Columns.Contains(strCol) Then dt.Columns.Add(strCol, GetType(Double))
            Next
            ' Each amount column is moved to sit right after its rate column, so the table must
            ' have BDS, TDS and ServiceTax columns or these lines throw.
            dt.Columns("BDS_AMT").SetOrdinal(dt.Columns("BDS").Ordinal + 1)
            dt.Columns("TDS_AMT").SetOrdinal(dt.Columns("TDS").Ordinal + 1)
            dt.Columns("ST_AMT").SetOrdinal(dt.Columns("ServiceTax").Ordinal + 1)
            For Each dr As DataRow In dt.Rows
                dr("CHK") = blnChecked
                ' Amounts are worked out only where BDS_AMT is empty, so the stored amounts of a
                ' saved payment are kept. For example, VALUE 2000, BDS 5, TDS 10 and ServiceTax 12
                ' give BDS_AMT 100.00, TDS_AMT 10.00 and ST_AMT 12.00, because both taxes are
                ' taken from the commission, not from VALUE.
                If IsDBNull(dr("BDS_AMT")) Then
                    Dim dblBds As Double = Math.Round(Val(dr("VALUE").ToString) * Val(dr("BDS").ToString) / 100, 2)
                    dr("BDS_AMT") = dblBds
                    dr("TDS_AMT") = Math.Round(dblBds * Val(dr("TDS").ToString) / 100, 2)
                    dr("ST_AMT") = Math.Round(dblBds * Val(dr("ServiceTax").ToString) / 100, 2)
                End If
            Next
            ' Accepting the changes leaves every row Unchanged, so the tick and the computed
            ' amounts do not show as pending edits.
            dt.AcceptChanges()
            Return ds
        End Function

        ''' <summary>The lines (table Commission) on which the type's commission is due and not yet paid.</summary>
        Public Function CmdView_Click(ByVal strAccId As String, ByVal strTypeId As String) As DataSet
            Try
                Dim ds As DataSet
                ' Type 1 pays on the order BDSS lines themselves; every other type pays on the
                ' invoice link lines allocated against them.
                If Val(strTypeId) = 1 Then
                    ' A line is listed when SndOrderBDSType marks it for type 1 and no type-1
                    ' payment detail names its ORDERBDSDETAILS_ID yet.
                    ds = Db.GetDataSet("Commission", "SELECT d.ORDERBDS_ID, d.ORDER_NO, d.ORDER_DATE, d.ORDERBDSDETAILS_ID, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, d.RATE, d.VALUE, " & _
                        Term("cd.ORDERBDS") & " AS BDS, " & Term("c.TDS") & " AS TDS, " & Term("c.SERVICETAX") & " AS ServiceTax " & _
                        "FROM SndOrderBDSDetails d JOIN SndOrderBDS h ON h.ORDERBDS_ID = d.ORDERBDS_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                        "WHERE h.ACC_ID = ? AND EXISTS (SELECT 1 FROM SndOrderBDSType t WHERE t.ORDERBDSDETAILS_ID = d.ORDERBDSDETAILS_ID AND t.COMMISSIONTYPE_ID = 1) " & _
                        "AND NOT EXISTS (SELECT 1 FROM SndCommissionPayDtls pd JOIN SndCommissionPay pay ON pay.ORDINV_ID = pd.ORDINV_ID WHERE pay.COMMISSIONTYPE_ID = 1 AND pd.ORDERBDSDETAILS_ID = d.ORDERBDSDETAILS_ID) " & _
                        "ORDER BY d.ORDER_DATE, d.ORDER_NO", strAccId)
                Else
                    ' The quantity is the one allocated on the link, so VALUE is that quantity
                    ' times the order rate: 12 at 8.5 gives 102.00. The rate is still chosen by
                    ' the order date. A link line counts as paid once any payment of the same type
                    ' names its COMMISSIONLINKDTLS_ID, and the type id is passed once for each of
                    ' its two placeholders.
                    ds = Db.GetDataSet("Commission", "SELECT d.ORDER_NO, d.ORDERBDS_ID, lk.USER_DOC_NO AS INV_NO, lk.DOC_DATE AS INV_DATE, l.COMMISSIONLINKDTLS_ID AS CommissionLinkDtls_id, " & _
                        "l.COMMISSIONLINK_ID AS CommissionLink_id, d.ORDERBDSDETAILS_ID, d.ORDER_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, l.ALLOCATED_QTY AS QTY, d.RATE, ROUND(l.ALLOCATED_QTY * d.RATE, 2) AS VALUE, " & _
                        Term("cd." & RateColumn(strTypeId)) & " AS BDS, " & Term("c.TDS") & " AS TDS, " & Term("c.SERVICETAX") & " AS ServiceTax " & _
                        "FROM SndCommissionLinkDtls l JOIN SndCommissionLink lk ON lk.COMMISSIONLINK_ID = l.COMMISSIONLINK_ID JOIN SndOrderBDSDetails d ON d.ORDERBDSDETAILS_ID = l.ORDERBDSDETAILS_ID " & _
                        "JOIN SndOrderBDS h ON h.ORDERBDS_ID = d.ORDERBDS_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                        "WHERE h.ACC_ID = ? AND EXISTS (SELECT 1 FROM SndOrderBDSType t WHERE t.ORDERBDSDETAILS_ID = d.ORDERBDSDETAILS_ID AND t.COMMISSIONTYPE_ID = ?) " & _
                        "AND NOT EXISTS (SELECT 1 FROM SndCommissionPayDtls pd JOIN SndCommissionPay pay ON pay.ORDINV_ID = pd.ORDINV_ID WHERE pay.COMMISSIONTYPE_ID = ? AND pd.COMMISSIONLINKDTLS_ID = l.COMMISSIONLINKDTLS_ID) " & _
                        "ORDER BY lk.DOC_DATE, lk.USER_DOC_NO", strAccId, CLng(Val(strTypeId)), CLng(Val(strTypeId)))
                End If
                ' Unpaid lines come back unticked.
                Return Finish(ds, "Commission", False)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the payment: Header (one row; OrdInv_ID empty for a new one) and the ticked Details. Returns the message shown.</summary>
        Public Function CmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                ' Only the first Header row is read.
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(0)
                Dim dtLines As DataTable = dsDetails.Tables("Details")
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' An empty or NULL OrdInv_ID saves a new payment; an existing payment
                        ' keeps its agent, date and type and has only its totals replaced.
                        If IsDBNull(drHead("OrdInv_ID")) OrElse drHead("OrdInv_ID").ToString = "" Then
                            ' Totals are stored as Header gives them; none is worked out from the
                            ' lines here.
                            Db.Execute(cn, "INSERT INTO SndCommissionPay (ACC_ID, PAYMENT_DATE, COMMISSIONTYPE_ID, TOTALBDS_AMT, TOTALTDS_AMT, TOTALST_AMT, TOTALBDSTDS_AMT, TOTALNET_AMT) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                                drHead("ACC_ID"), CDate(drHead("Payment_DATE")).Date, CLng(Val(drHead("CommissionType_ID").ToString)), drHead("TotalBDS_Amt"), drHead("TotalTDS_Amt"), _
                                drHead("TotalST_Amt"), drHead("TotalBDSTDS_Amt"), drHead("TotalNet_Amt"))
                            ' last_insert_rowid() on the same connection gives the new header's
                            ' id, which every detail row below uses.
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            lngId = CLng(drHead("OrdInv_ID"))
                            Db.Execute(cn, "UPDATE SndCommissionPay SET TOTALBDS_AMT = ?, TOTALTDS_AMT = ?, TOTALST_AMT = ?, TOTALBDSTDS_AMT = ?, TOTALNET_AMT = ? WHERE ORDINV_ID = ?", _
                                drHead("TotalBDS_Amt"), drHead("TotalTDS_Amt"), drHead("TotalST_Amt"), drHead("TotalBDSTDS_Amt"), drHead("TotalNet_Amt"), lngId)
                            ' All detail rows are removed and rewritten, so a line that is not
                            ' sent again is freed and shows once more in CmdView_Click.
                            Db.Execute(cn, "DELETE FROM SndCommissionPayDtls WHERE ORDINV_ID = ?", lngId)
                        End If
                        ' Every Details row is inserted as given; CHK is not read here.
                        For Each dr As DataRow In dtLines.Rows
                            ' Columns that only invoice lines have, such as INV_NO or
                            ' CommissionLink_id, are read through Col and stored as NULL when
                            ' type-1 lines lack them; PROD_ID and the rate and amount columns must
                            ' be present.
                            Db.Execute(cn, "INSERT INTO SndCommissionPayDtls (ORDINV_ID, ORDERBDS_ID, ORDERBDSDETAILS_ID, COMMISSIONLINK_ID, COMMISSIONLINKDTLS_ID, ORDER_NO, ORDER_DATE, INV_NO, INV_DATE, PROD_ID, QTY, RATE, VALUE, BDS, BDS_AMT, TDS, TDS_AMT, SERVICETAX, ST_AMT) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", lngId, Col(dr, "ORDERBDS_ID"), Col(dr, "ORDERBDSDETAILS_ID"), Col(dr, "CommissionLink_id"), _
                                Col(dr, "CommissionLinkDtls_id"), Col(dr, "ORDER_NO"), Col(dr, "ORDER_DATE"), Col(dr, "INV_NO"), Col(dr, "INV_DATE"), dr("PROD_ID"), dr("QTY"), dr("RATE"), dr("VALUE"), _
                                dr("BDS"), dr("BDS_AMT"), dr("TDS"), dr("TDS_AMT"), dr("ServiceTax"), dr("ST_AMT"))
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "BDSS Payment Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns DBNull for a column that the row's table lacks, where a direct read would throw.
        ''' </summary>
        Private Shared Function Col(ByVal dr As DataRow, ByVal strName As String) As Object
            If dr.Table.Columns.Contains(strName) Then Return dr(strName)
            Return DBNull.Value
        End Function

        ''' <summary>The agent's payments (all agents when none is given) of the type (all types when none), table Commision.</summary>
        Public Function CmdFind_Click(ByVal strAccId As String, ByVal strTypeId As String) As DataSet
            Try
                ' An empty or Nothing agent or type turns that filter off through (? = '' OR ...).
                ' The type is compared as the number Val gives, so empty text still sends 0 there,
                ' which the OR ignores.
                Return Db.GetDataSet("Commision", "SELECT pay.ORDINV_ID AS OrdInv_ID, pay.ACC_ID, a.ACC_NAME, pay.PAYMENT_DATE AS Payment_DATE, pay.COMMISSIONTYPE_ID AS CommissionType_ID, t.CommissionType_Name, pay.TOTALNET_AMT AS TotalNet_Amt " & _
                    "FROM SndCommissionPay pay LEFT JOIN SndAccounts a ON a.ACC_ID = pay.ACC_ID LEFT JOIN SndCommissionType t ON t.CommissionType_ID = pay.COMMISSIONTYPE_ID " & _
                    "WHERE (? = '' OR pay.ACC_ID = ?) AND (? = '' OR pay.COMMISSIONTYPE_ID = ?) ORDER BY pay.PAYMENT_DATE, pay.ORDINV_ID", _
                    If(strAccId, ""), If(strAccId, ""), If(strTypeId, ""), Val(If(strTypeId, "")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One payment: Header and its Details (all ticked).</summary>
        Public Function GetCommissionDetails(ByVal strAccId As String, ByVal intOrdInvId As Integer, ByVal strTypeId As String) As DataSet
            Try
                ' The ids are cast to text so that the Header column OrdInv_ID is a string, which
                ' is the form CmdSave_Click tests against empty text before editing that payment.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT CAST(pay.ORDINV_ID AS TEXT) AS OrdInv_ID, pay.ACC_ID, a.ACC_NAME, pay.PAYMENT_DATE AS Payment_DATE, CAST(pay.COMMISSIONTYPE_ID AS TEXT) AS CommissionType_ID, t.CommissionType_Name, " & _
                    "pay.TOTALBDS_AMT AS TotalBDS_Amt, pay.TOTALTDS_AMT AS TotalTDS_Amt, pay.TOTALBDSTDS_AMT AS TotalBDSTDS_Amt, pay.TOTALNET_AMT AS TotalNet_Amt, pay.TOTALST_AMT AS TotalST_Amt " & _
                    "FROM SndCommissionPay pay LEFT JOIN SndAccounts a ON a.ACC_ID = pay.ACC_ID LEFT JOIN SndCommissionType t ON t.CommissionType_ID = pay.COMMISSIONTYPE_ID WHERE pay.ORDINV_ID = ?", intOrdInvId)
                Db.Fill(ds, "Details", "SELECT pd.ORDERBDS_ID, pd.ORDER_NO, pd.ORDER_DATE, pd.INV_NO, pd.INV_DATE, pd.COMMISSIONLINKDTLS_ID AS CommissionLinkDtls_id, pd.COMMISSIONLINK_ID AS CommissionLink_id, " & _
                    "pd.ORDERBDSDETAILS_ID, pd.PROD_ID, p.PROD_CODE, p.PROD_NAME, pd.QTY, pd.RATE, pd.VALUE, pd.BDS, pd.BDS_AMT, pd.TDS, pd.TDS_AMT, pd.SERVICETAX AS ServiceTax, pd.ST_AMT " & _
                    "FROM SndCommissionPayDtls pd LEFT JOIN SndHoProduct p ON p.PROD_ID = pd.PROD_ID WHERE pd.ORDINV_ID = ?", intOrdInvId)
                ' Saved lines come back ticked and keep their stored amounts, since Finish fills
                ' only empty BDS_AMT cells.
                Return Finish(ds, "Details", True)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

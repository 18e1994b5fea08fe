' Records, for each agent entry, which invoices have an outstanding or VAT amount held back from
' commission, and loads and saves those entries. GetInvoicesInOSVAT offers invoices that no entry
' holds yet, and GetInvoiceDetails returns one invoice shaped as a new line. OpenOSVAT lists
' entries, and GetOSVATDetails loads one entry as Header and Details tables with fixed column
' types. CmdSave_Click writes an entry back but replaces only lines without a PAY_ID, so lines
' already tied to a payment are kept on every save. Flag and ToDate convert the screen's flag and
' date cells before they are stored.
Namespace WsCommissionOSVAT

    ''' <summary>
    ''' OS-VAT with held: against an agent's invoices (SndDocument DOC_TYPE 'IN'), the outstanding or VAT
    ''' amount held back from the agent's commission (SndCommissionOSVAT / SndCommissionOSVATDtls), paid
    ''' out later with a payment (WsPayment; PAY_ID of the line).
    ''' </summary>
    Partial Public Class WsCommissionOSVAT

        ''' <summary>
        ''' Builds one row per invoice, with the VAT summed from its detail lines and the
        ''' held-amount columns given defaults ('False', 0, NULL), so that a fetched invoice has the
        ''' columns of a saved line. For example, a line of 1000 at TAX_PER 5 and a line of 200 with
        ''' NULL TAX_PER give 50 + 0 = 50.00. The text ends in a space so that callers can append
        ''' conditions starting with AND.
        ''' </summary>
        Private Const INVOICE_SQL As String = "SELECT D.DOC_ID, D.USER_DOC_NO, D.DOC_DATE, D.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, " & _
            "IFNULL((SELECT ROUND(SUM(L.AMOUNT * IFNULL(L.TAX_PER, 0) / 100), 2) FROM SndDocDetail L WHERE L.DOC_ID = D.DOC_ID), 0) AS VAT_AMOUNT, " & _
            "IFNULL(D.DOC_AMT, 0) AS DOC_VALUE, 'False' AS IS_OS, 'False' AS IS_VAT, 0 AS OSVAT_AMOUNT, 'False' AS IS_FORM_RECEIVED, NULL AS RECEIVED_DATE " & _
            "FROM SndDocument D LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID WHERE D.DOC_TYPE = 'IN' "

        ''' <summary>The agent's invoices up to the date that no OS-VAT entry holds yet (table Invoice: DOC_ID, USER_DOC_NO).</summary>
        Public Function GetInvoicesInOSVAT(ByVal strAccId As Object, ByVal objDate As Object) As DataSet
            Try
                ' An invoice that sits in any entry, of any agent, is not offered again here;
                ' invoice days are compared with date(), so the time of day is ignored.
                Return Db.GetDataSet("Invoice", "SELECT D.DOC_ID, D.USER_DOC_NO FROM SndDocument D WHERE D.DOC_TYPE = 'IN' AND D.ACC_ID = ? AND date(D.DOC_DATE) <= date(?) " & _
                    "AND NOT EXISTS (SELECT 1 FROM SndCommissionOSVATDtls X WHERE X.DOC_ID = D.DOC_ID) ORDER BY D.DOC_DATE, D.DOC_NO", If(strAccId, "").ToString, bsBilling.LoginDate(CStr(objDate)))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The invoice of that number and date (table Invoice), with its VAT and value; held amount 0.</summary>
        Public Function GetInvoiceDetails(ByVal strUserDocNo As String, ByVal dtmDate As Date) As DataSet
            Try
                ' Both the number and the day must match, and every invoice sharing that number
                ' and day is returned.
                Return Db.GetDataSet("Invoice", INVOICE_SQL & "AND D.USER_DOC_NO = ? AND date(D.DOC_DATE) = date(?)", strUserDocNo, dtmDate.Date)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves an entry: Header (CommissionOSVAT_ID empty for a new one, ACC_ID, DOC_DATE) and its lines
        ''' (InvDetails). Returns the message shown.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                ' The last Header row is read, not the first.
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(dsDetails.Tables("Header").Rows.Count - 1)
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' An empty or NULL id means a new entry; with an id, the existing entry
                        ' keeps its ACC_ID and DOC_DATE and only its lines change.
                        If IsDBNull(drHead("CommissionOSVAT_ID")) OrElse drHead("CommissionOSVAT_ID").ToString = "" Then
                            Db.Execute(cn, "INSERT INTO SndCommissionOSVAT (ACC_ID, DOC_DATE, CREATED_DATE) VALUES (?, ?, ?)", drHead("ACC_ID"), _
                                If(IsDBNull(drHead("DOC_DATE")), Today, CDate(drHead("DOC_DATE")).Date), Now)
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            lngId = CLng(drHead("CommissionOSVAT_ID"))
                            ' Only lines with no PAY_ID are removed, so lines already paid out
                            ' stay as stored.
                            Db.Execute(cn, "DELETE FROM SndCommissionOSVATDtls WHERE COMMISSIONOSVAT_ID = ? AND IFNULL(PAY_ID, '') = ''", lngId)
                        End If
                        For Each dr As DataRow In dsDetails.Tables("InvDetails").Rows
                            ' Skips a DOC_ID that the entry still holds, which stops a paid line
                            ' from being stored twice and drops any repeat of a DOC_ID in
                            ' InvDetails after its first insert. For example, if an entry holds
                            ' paid A and unpaid B, saving A, B and C deletes B, skips A, and
                            ' inserts B and C.
                            If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndCommissionOSVATDtls WHERE COMMISSIONOSVAT_ID = ? AND DOC_ID = ?", lngId, dr("DOC_ID"))) > 0 Then Continue For
                            ' Val turns empty or DBNull amounts into 0, Flag stores 'True' or
                            ' 'False' text, and ToDate stores NULL for a blank date.
                            Db.Execute(cn, "INSERT INTO SndCommissionOSVATDtls (COMMISSIONOSVAT_ID, DOC_ID, USER_DOC_NO, DOC_DATE, ACC_ID, VAT_AMOUNT, DOC_VALUE, IS_OS, IS_VAT, OSVAT_AMOUNT, IS_FORM_RECEIVED, RECEIVED_DATE) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", lngId, dr("DOC_ID"), dr("USER_DOC_NO"), ToDate(dr("DOC_DATE")), dr("ACC_ID"), Val(dr("VAT_AMOUNT").ToString), _
                                Val(dr("DOC_VALUE").ToString), Flag(dr("IS_OS")), Flag(dr("IS_VAT")), Val(dr("OSVAT_AMOUNT").ToString), Flag(dr("IS_FORM_RECEIVED")), ToDate(dr("RECEIVED_DATE")))
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "OS VAT Commission Saved Successfully."
            Catch ex As Exception
                ' Failures come back as text starting with ERR: instead of as an exception, so the
                ' caller has to test the returned message.
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Maps NULL, Nothing and empty text to 'False' and sends anything else through CBool, so a
        ''' value CBool cannot read throws into CmdSave_Click's catch.
        ''' </summary>
        Private Shared Function Flag(ByVal obj As Object) As String
            If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then Return "False"
            Return If(CBool(obj), "True", "False")
        End Function

        ''' <summary>
        ''' Blank or NULL values become DBNull so the column is stored NULL, and Date values pass
        ''' unchanged. Other text, such as the dd/mm/yyyy RECEIVED_DATE that GetOSVATDetails
        ''' returns, goes through bsBilling.LoginDate.
        ''' </summary>
        Private Shared Function ToDate(ByVal obj As Object) As Object
            If IsDBNull(obj) OrElse obj Is Nothing OrElse Trim(obj.ToString) = "" Then Return DBNull.Value
            If TypeOf obj Is Date Then Return obj
            Return bsBilling.LoginDate(obj.ToString)
        End Function

        ''' <summary>The saved entries of the agent (all agents when none is given), table OSVAT.</summary>
        Public Function OpenOSVAT(ByVal strAccId As Object) As DataSet
            Try
                ' Nothing or DBNull become empty text, which the (? = '' OR H.ACC_ID = ?) test
                ' turns into every agent.
                Dim strAcc As String = If(strAccId, "").ToString
                Return Db.GetDataSet("OSVAT", "SELECT H.COMMISSIONOSVAT_ID, H.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, H.DOC_DATE FROM SndCommissionOSVAT H " & _
                    "LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID WHERE (? = '' OR H.ACC_ID = ?) ORDER BY H.DOC_DATE, H.COMMISSIONOSVAT_ID", strAcc, strAcc)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One entry: Header (with ACC_NAME) and Details, shaped as the form's own tables.</summary>
        Public Function GetOSVATDetails(ByVal strAccId As String, ByVal objId As Object) As DataSet
            Try
                Dim ds As New DataSet
                ' The tables and column types are declared before filling so that the loaded
                ' values take these types: ids as strings, amounts as Double and RECEIVED_DATE as
                ' text.
                Dim dtHead As DataTable = ds.Tables.Add("Header")
                dtHead.Columns.Add("CommissionOSVAT_ID", GetType(String)) : dtHead.Columns.Add("ACC_ID", GetType(String))
                dtHead.Columns.Add("ACC_NAME", GetType(String)) : dtHead.Columns.Add("DOC_DATE", GetType(Date))
                Dim dtLine As DataTable = ds.Tables.Add("Details")
                For Each strCol As String In New String() {"CommissionOSVAT_ID", "DOC_ID", "USER_DOC_NO"}
                    dtLine.Columns.Add(strCol, GetType(String))
                Next
                dtLine.Columns.Add("DOC_DATE", GetType(Date))
                dtLine.Columns.Add("ACC_ID", GetType(String)) : dtLine.Columns.Add("ACC_NAME", GetType(String))
                dtLine.Columns.Add("VAT_AMOUNT", GetType(Double)) : dtLine.Columns.Add("DOC_VALUE", GetType(Double))
                dtLine.Columns.Add("IS_OS", GetType(String)) : dtLine.Columns.Add("IS_VAT", GetType(String))
                dtLine.Columns.Add("OSVAT_AMOUNT", GetType(Double)) : dtLine.Columns.Add("IS_FORM_RECEIVED", GetType(String))
                dtLine.Columns.Add("RECEIVED_DATE", GetType(String))
                ' The id is read through Val, so text that is not a number becomes 0 in both
                ' queries.
                Db.Fill(ds, "Header", "SELECT CAST(H.COMMISSIONOSVAT_ID AS TEXT) AS CommissionOSVAT_ID, H.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, H.DOC_DATE " & _
                    "FROM SndCommissionOSVAT H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID WHERE H.COMMISSIONOSVAT_ID = ?", CLng(Val(objId.ToString)))
                ' RECEIVED_DATE comes back as dd/mm/yyyy text, or as empty text when NULL, and
                ' ToDate reads that text on the next save.
                Db.Fill(ds, "Details", "SELECT CAST(D.COMMISSIONOSVAT_ID AS TEXT) AS CommissionOSVAT_ID, D.DOC_ID, D.USER_DOC_NO, D.DOC_DATE, D.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, " & _
                    "D.VAT_AMOUNT, D.DOC_VALUE, D.IS_OS, D.IS_VAT, D.OSVAT_AMOUNT, D.IS_FORM_RECEIVED, IFNULL(strftime('%d/%m/%Y', D.RECEIVED_DATE), '') AS RECEIVED_DATE " & _
                    "FROM SndCommissionOSVATDtls D LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID WHERE D.COMMISSIONOSVAT_ID = ? ORDER BY D.DOC_DATE", CLng(Val(objId.ToString)))
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

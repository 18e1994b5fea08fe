Namespace WsJournalEntry

    ''' <summary>
    ''' R&amp;A journal vouchers (FrmRAJournalVoucher): the customers' documents of a location and team
    ''' whose unadjusted balance is no more than a given amount, and the voucher that writes the
    ''' ticked balances off against the location's R&amp;A account (parameter gstrRAJVAccount), each
    ''' voucher line adjusted against its document.
    ''' </summary>
    Partial Public Class WsJournalEntry

        ''' <summary>
        ''' Table Documents: Status (False), DOC_ID, SEQ_ID, LOB_ID, ACC_ID, ACC_CODE, ACC_NAME,
        ''' DOC_TYPE, USER_DOC_NO, DOC_DATE, DOC_AMT, BAL_AMT, DR_CR (D: a debit left open, C: a
        ''' credit) of the customers' entries whose open balance is above 0 and at most dblAmount
        ''' (strFilter: the form's condition on SndDocument.DOC_DATE, dates as 'MM/dd/yyyy').
        ''' </summary>
        Public Function CmdView_Click(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal dblAmount As Double, ByVal strFilter As String) As DataSet
            Try
                Dim strWhere As String = ""
                If Trim(strFilter & "") <> "" Then strWhere = " AND " & bsJournalEntry.SqlDates(strFilter)
                Dim ds As DataSet = Db.GetDataSet("Documents", "SELECT * FROM (SELECT l.TRANSACT_ID AS DOC_ID, l.SEQ_ID, l.LOB_ID, l.ACC_ID, IFNULL(a.ACC_CODE, a.ACC_ID) AS ACC_CODE, a.ACC_NAME, " & _
                    "CASE l.DOC_TYPE WHEN 'IN' THEN 'Invoice' WHEN 'BR' THEN 'Bank Receipt' WHEN 'BP' THEN 'Bank Payment' WHEN 'JV' THEN 'Journal' WHEN 'CN' THEN 'Credit Note' WHEN 'DN' THEN 'Debit Note' ELSE l.DOC_TYPE END AS DOC_TYPE, " & _
                    "IFNULL(l.USER_DOC_NO, '') AS USER_DOC_NO, strftime('%d/%m/%Y', l.DOC_DATE) AS DOC_DATE, CASE WHEN l.DR_AMT <> 0 THEN l.DR_AMT ELSE l.CR_AMT END AS DOC_AMT, " & _
                    "ROUND((l.DR_AMT - IFNULL((SELECT SUM(x.AMOUNT) FROM SndArap x WHERE IFNULL(x.REVERSED, 'N') = 'N' AND x.DR_ID = l.TRANSACT_ID AND x.DR_SEQ = l.SEQ_ID), 0)) " & _
                    "- (l.CR_AMT - IFNULL((SELECT SUM(x.AMOUNT) FROM SndArap x WHERE IFNULL(x.REVERSED, 'N') = 'N' AND x.CR_ID = l.TRANSACT_ID AND x.CR_SEQ = l.SEQ_ID), 0)), 2) AS NET, l.DOC_DATE AS SORT_DATE " & _
                    "FROM SndArapLedger l JOIN SndAccounts a ON a.ACC_ID = l.ACC_ID JOIN SndDocument ON SndDocument.DOC_ID = l.TRANSACT_ID " & _
                    "WHERE l.COM_ID = ? AND l.LOC_ID = ? AND IFNULL(l.LOB_ID, '') = ? AND a.ACC_TYPE = 'D' AND l.STATUS <> 'C'" & strWhere & ") " & _
                    "WHERE NET <> 0 AND ABS(NET) <= ? ORDER BY ACC_NAME, DOC_ID, SORT_DATE", strCompId, strLocId, strLobId, Math.Round(dblAmount, 2))
                Dim dt As DataTable = ds.Tables("Documents")
                dt.Columns.Add("BAL_AMT", GetType(Double))
                dt.Columns.Add("DR_CR", GetType(String))
                Dim dcStatus As DataColumn = dt.Columns.Add("Status", GetType(Boolean))
                dcStatus.SetOrdinal(0)
                For Each dr As DataRow In dt.Rows
                    dr("Status") = False
                    dr("BAL_AMT") = Math.Abs(CDbl(dr("NET")))
                    dr("DR_CR") = IIf(CDbl(dr("NET")) > 0, "D", "C")
                Next
                dt.Columns.Remove("NET")
                dt.Columns.Remove("SORT_DATE")
                dt.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves one R&amp;A voucher for the ticked rows (Status True) of the table: a line on the
        ''' customer a document, taking the document's open balance on the other side and adjusted
        ''' against it, and one line on the R&amp;A account for the rest. The message to show.
        ''' </summary>
        Public Function InsertRA_JV(ByVal dt As DataTable, ByVal objJV As JV, ByVal objLog As LogData, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
            Try
                If dt Is Nothing Then Return "No Document is Selected to genearte JV"
                Dim lstRows As New List(Of DataRow)
                For Each dr As DataRow In dt.Rows
                    If dr.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(dr("Status")) AndAlso CBool(dr("Status")) Then lstRows.Add(dr)
                Next
                If lstRows.Count = 0 Then Return "No Document is Selected to genearte JV"
                Dim strGL As String = CStr(Db.Scalar("SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOC_ID = ? AND PARAM_ID = 'gstrRAJVAccount' ORDER BY CASE WHEN LOB_ID = ? THEN 0 ELSE 1 END LIMIT 1", _
                    objLog.CompCode, objLog.LocCode, objLog.LOB) & "")
                If Trim(strGL) = "" Then Return "ERROR : The R&A account (parameter gstrRAJVAccount) is not set for the location."
                Dim dtDoc As Date = objJV.DocumentDate.Date
                Dim dblNet As Double = 0, dblTotal As Double = 0
                For Each dr As DataRow In lstRows
                    Dim dblBal As Double = Math.Round(Val(dr("BAL_AMT") & ""), 2)
                    dblNet += IIf(dr("DR_CR") & "" = "D", dblBal, -dblBal)
                    dblTotal += dblBal
                Next
                Dim strNo As String = ""
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim objHead As New JV With {.DocumentDate = dtDoc, .DocumentNumber = "", .gBlnSystemDocDate = True, .Remarks = objJV.Remarks, .CONST_DOCTYPE_JV = objJV.CONST_DOCTYPE_JV}
                        Dim objDocLog As New LogData With {.CompCode = objLog.CompCode, .LocCode = objLog.LocCode, .LOB = objLog.LOB, .LogDate = dtDoc, .UserId = objLog.UserId, .LogYear = objLog.LogYear}
                        Dim strDocId As String = bsJournalEntry.NewDocument(cn, objHead, objDocLog, "RA", dtDoc, Math.Round(Math.Max(dblTotal, 0), 2), strNo)
                        If strDocId = "" Then Return strNo
                        Dim intSeq As Integer = 0
                        For Each dr As DataRow In lstRows
                            Dim dblBal As Double = Math.Round(Val(dr("BAL_AMT") & ""), 2)
                            Dim blnOpenDebit As Boolean = (dr("DR_CR") & "" = "D")
                            Dim strAcc As String = dr("ACC_ID") & ""
                            Dim strLob As String = dr("LOB_ID") & ""
                            intSeq += 1
                            ' An open debit is credited off, an open credit debited off.
                            Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                strDocId, intSeq, objLog.CompCode, objLog.LocCode, strLob, strAcc, dtDoc, IIf(blnOpenDebit, 0, dblBal), IIf(blnOpenDebit, dblBal, 0), "R&A " & dr("DOC_TYPE") & " " & dr("USER_DOC_NO"))
                            Dim lstEntries As New List(Of bsARAP.ArapEntry)
                            lstEntries.Add(New bsARAP.ArapEntry(strDocId, intSeq, Not blnOpenDebit, dblBal))
                            lstEntries.Add(New bsARAP.ArapEntry(dr("DOC_ID") & "", CInt(Val(dr("SEQ_ID") & "")), blnOpenDebit, dblBal))
                            bsARAP.Match(cn, strDocId, strAcc, strLob, lstEntries, objLog.CompCode, objLog.LocCode, dtDoc, objLog.UserId)
                        Next
                        If Math.Round(dblNet, 2) <> 0 Then
                            intSeq += 1
                            Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, 'R&A')", _
                                strDocId, intSeq, objLog.CompCode, objLog.LocCode, objLog.LOB, strGL, dtDoc, IIf(dblNet > 0, Math.Round(dblNet, 2), 0), IIf(dblNet < 0, Math.Round(-dblNet, 2), 0))
                        End If
                        tx.Commit()
                    End Using
                End Using
                Return "R&A JV No " & strNo & " Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

''' <summary>
''' Cheque deposit (FrmPDCAdjustments): the post-dated cheques due in a period are turned into bank
''' receipts (SndDocument DOC_TYPE BR, sub type PD, with the cheque line in SndPayInSlipData and the
''' account lines in SndTransact); the PDC is then used (STATUS Y) and its invoices are settled (SndArap).
''' </summary>
Partial Public Class bsPDCAdjustments

    ''' <summary>
    ''' The pending PDCs whose cheque date lies between the dates (MM/dd/yyyy), one row per invoice
    ''' they settle: the cheque, customer, bank book, invoice (INV_AMT, ADJAMT this cheque's share,
    ''' ADJST_AMT settled by deposited cheques) and SEQ_ID.
    ''' </summary>
    Public Function GetPDCDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strFromDate As String, ByVal strToDate As String, ByVal strBankBookMandatory As String) As DataSet
        Try
            ' Both bounds must be exactly two-digit month, two-digit day and four-digit year
            ' separated by slashes; any other shape throws FormatException, which the Catch
            ' rethrows as an ApplicationException.
            Dim dtmFrom As Date = Date.ParseExact(strFromDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            Dim dtmTo As Date = Date.ParseExact(strToDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            ' There is one row per invoice line, so a cheque that settles three invoices comes
            ' back three times with the same DOC_ID and CHQ_AMT; InsertData uses doc_id to post
            ' each cheque once. Only pending (STATUS N) PD cheques pass, and a NULL ACTIVE counts
            ' as active. The LEFT JOINs keep a cheque whose account, bank book or invoice document
            ' is missing and give '' instead, with INV_NO falling back to INV_ID. ADJST_AMT has no
            ' IFNULL, so it is NULL when no deposited cheque names the invoice. CHQ_DT is shown as
            ' dd/MM/yyyy, while the filter and the sort use the stored value.
            Return Db.GetDataSet("PDCDetails", "SELECT c.DOC_ID, c.USER_DOC_NO, c.CHQ_NO, strftime('%d/%m/%Y', c.CHQ_DT) AS CHQ_DT, c.CHQ_AMT, c.ACC_ID, IFNULL(a.ACC_CODE, '') AS ACC_CODE, " & _
                "IFNULL(a.ACC_NAME, '') AS ACC_NAME, IFNULL(c.BANK_NAME, '') AS BANK_NAME, IFNULL(c.BANK_BRANCH, '') AS BANK_BRANCH, IFNULL(c.BANK_ID, '') AS BANK_ID, " & _
                "IFNULL(cb.BANKCODE, '') AS BANKCODE, IFNULL(cb.BANKNAME, '') AS BANKNAME, IFNULL(c.LOB_ID, '') AS LOB_ID, IFNULL(CAST(c.PAYINSLIPID AS TEXT), '') AS PAYINSLIPID, " & _
                "IFNULL(c.REMARKS, '') AS REMARKS, i.INV_ID, IFNULL(d.USER_DOC_NO, i.INV_ID) AS INV_NO, IFNULL(strftime('%d/%m/%Y', d.DOC_DATE), '') AS INV_DATE, i.INV_AMT, i.ADJAMT, " & _
                "(SELECT SUM(o.ADJAMT) FROM SndPDCInvoice o JOIN SndBlankcheque oc ON oc.DOC_ID = o.DOC_ID WHERE o.INV_ID = i.INV_ID AND oc.STATUS = 'Y') AS ADJST_AMT, i.SEQ_ID " & _
                "FROM SndBlankcheque c JOIN SndPDCInvoice i ON i.DOC_ID = c.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = c.ACC_ID " & _
                "LEFT JOIN SndCashBank cb ON cb.ACC_ID = c.BANK_ID LEFT JOIN SndDocument d ON d.DOC_ID = i.INV_ID " & _
                "WHERE c.COM_ID = ? AND c.LOC_ID = ? AND c.DOC_SUB_TYPE = 'PD' AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y' " & _
                "AND date(c.CHQ_DT) BETWEEN date(?) AND date(?) ORDER BY c.CHQ_DT, c.DOC_NO, i.SEQ_ID", strCompId, strLocId, dtmFrom, dtmTo)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Makes one bank receipt for each cheque (doc_id) among the selected rows; "ERR…" when a cheque was deposited meanwhile.</summary>
    Public Function InsertData(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal dsGrid As DataSet, ByVal objLog As WsPDCAdjustments.LogData) As String
        Try
            ' Holds the cheque ids already posted in this call. The grid has one row per invoice,
            ' so the first row of each cheque supplies its amount, bank book and slip, and its
            ' later rows are skipped.
            Dim lstDone As New List(Of String)
            ' Receipt numbers in the order they are made, used for the closing message.
            Dim strReceipts As New List(Of String)
            Using cn = Db.Open()
                ' Every receipt made in this call shares this transaction, and Commit is reached
                ' only after the last cheque.
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsGrid.Tables(0).Rows
                        Dim strPdc As String = Trim(dr("doc_id") & "")
                        If lstDone.Contains(strPdc) Then Continue For
                        lstDone.Add(strPdc)
                        ' The status is read again inside the transaction, so a cheque deposited
                        ' after the grid was loaded stops the run. A cheque no longer on file
                        ' reads as an empty status and stops the run too. The Return leaves before
                        ' tx.Commit is reached.
                        If CStr(Db.Scalar(cn, "SELECT STATUS FROM SndBlankcheque WHERE DOC_ID = ?", strPdc) & "") <> "N" Then
                            Return "ERROR : Cheque No " & dr("CHQNO") & " is already deposited."
                        End If
                        ' The next receipt number is counted per company and location across every
                        ' BR document, not only PD ones, so with none on file it is 0 + 1 = 1.
                        ' This query runs on the same connection as the inserts made earlier in
                        ' this loop, so two cheques in one call get consecutive numbers.
                        Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = 'BR'", strCompId, strLocId))
                        ' The number is zero-padded to six digits: location L01 with number 42
                        ' gives L01/BR/000042.
                        Dim strDocId As String = strLocId & "/BR/" & intNo.ToString("000000")
                        Dim strLob As String = Trim(dr("LOB_ID") & "")
                        ' A row without its own team falls back to the caller's strLobId.
                        If strLob = "" Then strLob = strLobId
                        ' A blank bank book is passed as Nothing. The same value becomes the
                        ' account of the bank debit line below.
                        Dim strBank As Object = If(Trim(dr("BANKID") & "") = "", Nothing, Trim(dr("BANKID") & ""))
                        Dim objSlipNo As Object = If(Trim(dr("PAY_IN_SLIP_NO") & "") = "", Nothing, Trim(dr("PAY_IN_SLIP_NO") & ""))
                        ' The slip date is read only when a slip number was given, so a date
                        ' without a number is ignored.
                        Dim objSlipDate As Object = If(objSlipNo Is Nothing, Nothing, ChequeRegister.ToDate(dr("PAY_IN_SLIP_DATE")))
                        ' DOC_NO and USER_DOC_NO carry the same number, DOC_DATE is the login date
                        ' without its time, and the amount is the grid's CHQAMT read through Val.
                        Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, BANK_ID, REMARKS, STATUS, CREATED_BY, CREATED_DATE) " & _
                            "VALUES (?, ?, ?, ?, 'BR', 'PD', ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?)", strDocId, strCompId, strLocId, strLob, intNo, CStr(intNo), objLog.LogDate.Date, _
                            Trim(dr("AccId") & ""), Val(dr("CHQAMT") & ""), strBank, Trim(dr("REMARKS") & ""), objLog.UserId, Now)
                        ' The INSERT … SELECT copies the cheque number, date, amount and drawee
                        ' bank from the stored cheque, not from the grid. Only the team, bank book
                        ' and slip fields come from the row. PDC_DOC_ID links the slip line back
                        ' to its cheque.
                        Db.Execute(cn, "INSERT INTO SndPayInSlipData (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, BC_PD_DD, CHQ_NO, CHQ_DT, CHQ_AMT, BANK_NAME, BANK_BRANCH, BANK_ID, PAYINSLIPID, " & _
                            "PAY_IN_SLIP_NO, PAY_IN_SLIP_DATE, PDC_DOC_ID) SELECT ?, COM_ID, LOC_ID, ?, ACC_ID, 'P', CHQ_NO, CHQ_DT, CHQ_AMT, BANK_NAME, BANK_BRANCH, ?, ?, ?, ?, DOC_ID " & _
                            "FROM SndBlankcheque WHERE DOC_ID = ?", strDocId, strLob, strBank, Trim(dr("PAYINSLIPID") & ""), objSlipNo, objSlipDate, strPdc)
                        ' STATUS Y takes the cheque out of GetPDCDetails and out of later runs.
                        ' IFNULL keeps the stored bank book and slip fields when the row left them
                        ' blank.
                        Db.Execute(cn, "UPDATE SndBlankcheque SET STATUS = 'Y', BANK_ID = IFNULL(?, BANK_ID), PAY_IN_SLIP_NO = IFNULL(?, PAY_IN_SLIP_NO), PAY_IN_SLIP_DATE = IFNULL(?, PAY_IN_SLIP_DATE), " & _
                            "MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", strBank, objSlipNo, objSlipDate, objLog.UserId, Now, strPdc)
                        ' Runs after the status change, on the same connection and inside the same
                        ' transaction.
                        ChequeRegister.SyncPDC(cn, strPdc)
                        ' Posted as the bank receipts post: the customer credited (SEQ_ID 1), the bank
                        ' book debited (SEQ_ID 0), the receipt set against the invoices the PDC names.
                        Dim dblAmt As Double = Math.Round(Val(dr("CHQAMT") & ""), 2)
                        Dim strAcc As String = Trim(dr("AccId") & "")
                        ' The customer credit and the bank debit both use dblAmt rounded to two
                        ' places, so the two lines balance. For example, CHQAMT 1500.456 posts
                        ' 1500.46 on each side.
                        Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, 1, ?, ?, ?, ?, ?, 0, ?, ?)", _
                            strDocId, strCompId, strLocId, strLob, strAcc, objLog.LogDate.Date, dblAmt, "Cheque No " & Trim(dr("CHQNO") & ""))
                        ' When the bank book is blank, the debit line's ACC_ID is passed as
                        ' Nothing.
                        Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, 0, ?, ?, ?, ?, ?, ?, 0, 'Bank')", _
                            strDocId, strCompId, strLocId, strLob, strBank, objLog.LogDate.Date, dblAmt)
                        Dim lstEntries As New List(Of bsARAP.ArapEntry)
                        ' The first entry is the receipt's SEQ_ID 1 line for the whole cheque
                        ' amount, flagged False, while the invoice entries added below are flagged
                        ' True.
                        lstEntries.Add(New bsARAP.ArapEntry(strDocId, 1, False, dblAmt))
                        ' For each invoice the PDC names, the amount is the smaller of the PDC's
                        ' share (ADJAMT) and what the invoice's debit ledger line still has open
                        ' after unreversed SndArap matches. For example, ADJAMT 5000 on an 8000
                        ' debit already matched for 6000 gives MIN(5000, 2000) = 2000. Only ledger
                        ' lines with a non-zero DR_AMT join, so an invoice without one adds no
                        ' entry.
                        Dim dtInv As DataTable = bsOrderApproval.Query(cn, "SELECT l.TRANSACT_ID, l.SEQ_ID, MIN(i.ADJAMT, l.DR_AMT - IFNULL((SELECT SUM(a.AMOUNT) FROM SndArap a WHERE IFNULL(a.REVERSED, 'N') = 'N' " & _
                            "AND a.DR_ID = l.TRANSACT_ID AND a.DR_SEQ = l.SEQ_ID), 0)) AS AMT FROM SndPDCInvoice i JOIN SndArapLedger l ON l.TRANSACT_ID = i.INV_ID AND l.DR_AMT <> 0 " & _
                            "WHERE i.DOC_ID = ? ORDER BY i.SEQ_ID", strPdc)
                        For Each drInv As DataRow In dtInv.Rows
                            lstEntries.Add(New bsARAP.ArapEntry(drInv("TRANSACT_ID") & "", CInt(drInv("SEQ_ID")), True, Val(drInv("AMT") & "")))
                        Next
                        ' The receipt line and the invoice lines go to bsARAP.Match with the
                        ' customer, team and login date, on the open connection and before the
                        ' commit.
                        bsARAP.Match(cn, strDocId, strAcc, strLob, lstEntries, strCompId, strLocId, objLog.LogDate.Date, objLog.UserId)
                        ' The plain number is reported, not the full DOC_ID.
                        strReceipts.Add(CStr(intNo))
                    Next
                    tx.Commit()
                End Using
            End Using
            ' Receipts 42 and 43 give "Bank Receipt No(s) 42, 43 Generated Successfully"; an empty
            ' grid lists no numbers.
            Return "Bank Receipt No(s) " & String.Join(", ", strReceipts) & " Generated Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

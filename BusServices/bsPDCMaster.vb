''' <summary>
''' The post-dated cheques master (FrmPDCheques): a customer's cheque in SndBlankcheque (sub type
''' PD) with the invoices it settles in SndPDCInvoice; listed as due in SndPDCheques.
''' </summary>
Partial Public Class bsPDCMaster

    ''' <summary>Accounts of the type (D customers) at the location: ACC_ID, ACC_CODE, ACC_NAME, ACC_NAME_CITY, BANKBOOK (the bank book of the customer's last PDC).</summary>
    Public Function GetCustomers(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strAccType As String) As DataSet
        Try
            ' ACC_NAME_CITY appends " - " and the city only when a city is set, so "ABC Stores" in
            ' Pune shows "ABC Stores - Pune" and without a city just "ABC Stores". BANKBOOK is the
            ' bank book name of the customer's highest-numbered PD cheque, whatever its status. It
            ' is NULL when the customer has no PD cheque or that cheque's bank book is not in
            ' SndCashBank. The account id and type are matched with LIKE, so "%" matches every
            ' value.
            Return Db.GetDataSet("Customers", "SELECT a.ACC_ID, a.ACC_CODE, a.ACC_NAME, a.ACC_NAME || CASE WHEN IFNULL(a.CITY, '') = '' THEN '' ELSE ' - ' || a.CITY END AS ACC_NAME_CITY, " & _
                "(SELECT cb.BANKNAME FROM SndBlankcheque c JOIN SndCashBank cb ON cb.ACC_ID = c.BANK_ID WHERE c.ACC_ID = a.ACC_ID AND c.DOC_SUB_TYPE = 'PD' ORDER BY c.DOC_NO DESC LIMIT 1) AS BANKBOOK " & _
                "FROM SndAccounts a WHERE a.COM_ID = ? AND a.LOC_ID = ? AND a.ACC_ID LIKE ? AND a.ACC_TYPE LIKE ? AND IFNULL(a.ACTIVE, 'Y') = 'Y' ORDER BY a.ACC_NAME", _
                strCompId, strLocId, strAccId, strAccType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The location's bank books (BANKBOOK, ACC_ID, BANKCODE); strAccId "%" for all.</summary>
    Public Function GetBankBook(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strAccId As String) As DataSet
        Try
            Return ChequeRegister.BankBooks(strCompId, strLocId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the pay-in slips from ChequeRegister.PayInSlips; no company or location is passed.
    ''' </summary>
    Public Function GetPayInSlip() As DataSet
        Try
            Return ChequeRegister.PayInSlips()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the customer's banks at the company and location, from ChequeRegister.CustomerBanks.
    ''' </summary>
    Public Function GetBank(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Try
            Return ChequeRegister.CustomerBanks(strCompId, strLocId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The customer's invoices (SndDocument, DOC_TYPE IN) of the team (% all): table 0 Doc_ID,
    ''' Doc_Date, user_Doc_No, DAmount, ArapCreditAmt (settled by deposited PDCs); table 1 INV_ID,
    ''' ADJAMT (held by PDCs not yet deposited); table InvDetails the order of each invoice.
    ''' </summary>
    Public Function GetArapDocuments(ByVal strAccId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String) As DataSet
        Try
            ' This shared FROM/WHERE tail is appended to all three queries, so every table covers
            ' the same invoices, and each call binds the four parameters in the same order. The
            ' team is matched as IFNULL(LOB_ID, '') LIKE ?, so "%" also takes invoices that have
            ' no team.
            Const strWhere As String = " FROM SndDocument d WHERE d.ACC_ID = ? AND d.COM_ID = ? AND d.LOC_ID = ? AND IFNULL(d.LOB_ID, '') LIKE ? AND d.DOC_TYPE = 'IN'"
            ' ArapCreditAmt sums the shares of deposited (STATUS Y) cheques whatever their ACTIVE
            ' flag, and is 0 when there are none. For example, an invoice of 10000 named by two
            ' deposited PDCs with shares 3000 and 2000 shows 5000.
            Dim ds As DataSet = Db.GetDataSet("ArapDocuments", "SELECT d.DOC_ID, strftime('%d/%m/%Y', d.DOC_DATE) AS Doc_Date, d.USER_DOC_NO AS user_Doc_No, IFNULL(d.DOC_AMT, 0) AS DAmount, " & _
                "IFNULL((SELECT SUM(i.ADJAMT) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID WHERE i.INV_ID = d.DOC_ID AND c.STATUS = 'Y'), 0) AS ArapCreditAmt" & strWhere, _
                strAccId, strCompId, strLocId, strLobId)
            ' This table counts only pending, active cheques, grouped per invoice. An invoice that
            ' no pending PDC names has no row here rather than a row with 0. For example, two
            ' pending PDCs holding 1000 and 500 of one invoice give one row with 1500.
            Db.Fill(ds, "PDCAdjusted", "SELECT i.INV_ID, SUM(i.ADJAMT) AS ADJAMT FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID " & _
                "WHERE c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y' AND i.INV_ID IN (SELECT d.DOC_ID" & strWhere & ") GROUP BY i.INV_ID", strAccId, strCompId, strLocId, strLobId)
            ' Db.Fill's result is returned as the method's DataSet. A missing order number or
            ' order date shows "-", while the reference and due dates stay NULL when they are not
            ' set.
            Return Db.Fill(ds, "InvDetails", "SELECT d.DOC_ID, IFNULL(d.ORDER_NO, '-') AS ORDER_NO, IFNULL(strftime('%d/%m/%Y', d.ORDER_DATE), '-') AS ORDER_DATE, d.ORDER_REF_NO, " & _
                "strftime('%d/%m/%Y', d.ORDER_REF_DATE) AS ORDER_REF_DATE, strftime('%d/%m/%Y', d.DUE_DATE) AS DUE_DATE" & strWhere, strAccId, strCompId, strLocId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The order of an invoice: ORDER_NO, ORDER_DATE, ORDER_REF_NO, ORDER_REF_DATE, DUE_DATE.</summary>
    Public Function GetInvoiceDetails(ByVal strInvId As String) As DataSet
        Try
            ' Looks up one document by its DOC_ID; an unknown id gives an empty table.
            Return Db.GetDataSet("InvDetails", "SELECT IFNULL(ORDER_NO, '-') AS ORDER_NO, IFNULL(strftime('%d/%m/%Y', ORDER_DATE), '-') AS ORDER_DATE, ORDER_REF_NO, " & _
                "strftime('%d/%m/%Y', ORDER_REF_DATE) AS ORDER_REF_DATE, strftime('%d/%m/%Y', DUE_DATE) AS DUE_DATE FROM SndDocument WHERE DOC_ID = ?", strInvId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The post-dated cheques of the location; strFilter is the form's " AND SndBlankcheque.…" conditions.</summary>
    Public Function GetPDC(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strFilter As String) As DataSet
        Try
            ' strFilter is appended after the fixed conditions and before ORDER BY exactly as
            ' given. It must therefore begin with AND and may use the full table name
            ' SndBlankcheque or the aliases a, cb and p. Both pending and deposited cheques are
            ' listed, and only active ones appear.
            Return Db.GetDataSet("PDC", "SELECT SndBlankcheque.DOC_ID, SndBlankcheque.USER_DOC_NO, strftime('%d/%m/%Y', SndBlankcheque.DOC_DATE) AS DOC_DATE, cb.BANKNAME AS BANKBOOK, " & _
                "SndBlankcheque.ACC_ID, a.ACC_NAME, SndBlankcheque.CHQ_NO, strftime('%d/%m/%Y', SndBlankcheque.CHQ_DT) AS CHQ_DT, SndBlankcheque.CHQ_AMT, p.SLIPNAME AS SlipName, " & _
                "SndBlankcheque.BANK_NAME AS Bank_Name, SndBlankcheque.BANK_BRANCH, SndBlankcheque.STATUS, SndBlankcheque.REMARKS, SndBlankcheque.PAY_IN_SLIP_NO, " & _
                "strftime('%d/%m/%Y', SndBlankcheque.PAY_IN_SLIP_DATE) AS PAY_IN_SLIP_DATE " & _
                "FROM SndBlankcheque LEFT JOIN SndAccounts a ON a.ACC_ID = SndBlankcheque.ACC_ID LEFT JOIN SndCashBank cb ON cb.ACC_ID = SndBlankcheque.BANK_ID " & _
                "LEFT JOIN SndPayInSlip p ON p.PAYINSLIPID = SndBlankcheque.PAYINSLIPID " & _
                "WHERE SndBlankcheque.COM_ID = ? AND SndBlankcheque.LOC_ID = ? AND SndBlankcheque.DOC_SUB_TYPE = 'PD' AND IFNULL(SndBlankcheque.ACTIVE, 'Y') = 'Y' " & _
                strFilter & " ORDER BY SndBlankcheque.DOC_NO", strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The invoices a PDC settles: INV_ID, INV_NO, INV_DATE, INV_AMT, ADJAMT, UNADJAMT.</summary>
    Public Function GetPDCDetails(ByVal strDocId As String, ByVal strInvId As String) As DataSet
        Try
            ' An empty strInvId becomes "%", which lists every invoice of the cheque. Any other
            ' value is matched with LIKE. Rows come back in SEQ_ID order, the order in which
            ' Insert wrote them.
            Return Db.GetDataSet("PDCDetails", "SELECT i.INV_ID, IFNULL(d.USER_DOC_NO, i.INV_ID) AS INV_NO, IFNULL(strftime('%d/%m/%Y', d.DOC_DATE), '') AS INV_DATE, i.INV_AMT, i.ADJAMT, i.UNADJAMT " & _
                "FROM SndPDCInvoice i LEFT JOIN SndDocument d ON d.DOC_ID = i.INV_ID WHERE i.DOC_ID = ? AND i.INV_ID LIKE ? ORDER BY i.SEQ_ID", strDocId, If(strInvId = "", "%", strInvId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves a new PDC with the invoices marked Y in table 0 of dsInvoices (DOC_ID, InvAmt, AdjtAmt, UnAdjtAmt).</summary>
    Public Function Insert(ByVal objPDC As WsPDCMaster.PDCCheques, ByVal dsInvoices As DataSet) As String
        Try
            ' strDocId is passed to ChequeRegister.NextDocNo, and the value it holds afterwards
            ' keys the cheque, its invoice lines, SyncPDC and the returned message.
            Dim strDocId As String = ""
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim intNo As Integer = ChequeRegister.NextDocNo(cn, "SndBlankcheque", objPDC.CompCode, objPDC.LocCode, objPDC.CONST_SUBDOCTYPE_POSTDATEDCHEQUES, strDocId)
                    ' A new cheque starts as ACTIVE Y and STATUS N, which is what the deposit
                    ' screen's query looks for. A PAY_IN_SLIP_NO of 0 means no slip, so both the
                    ' slip number and slip date are passed as Nothing; otherwise the number is
                    ' saved as text. The cheque date loses its time part and the cheque number is
                    ' trimmed.
                    Db.Execute(cn, "INSERT INTO SndBlankcheque (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CHQ_NO, CHQ_DT, CHQ_AMT, " & _
                        "BANK_NAME, BANK_BRANCH, PAYINSLIPID, REMARKS, ACTIVE, STATUS, BANK_ID, PAY_IN_SLIP_NO, PAY_IN_SLIP_DATE, CREATED_BY, CREATED_DATE, SYSTEM_IP) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'Y', 'N', ?, ?, ?, ?, ?, ?)", _
                        strDocId, objPDC.CompCode, objPDC.LocCode, objPDC.LOBCode, objPDC.CONST_DOCTYPE_CHEQUES, objPDC.CONST_SUBDOCTYPE_POSTDATEDCHEQUES, intNo, CStr(intNo), objPDC.LogDate, _
                        objPDC.cmbAccountCode, Trim(objPDC.CHQNO), objPDC.ChequeDate.Date, objPDC.ChequeAmount, objPDC.BankName, objPDC.BranchName, objPDC.Payinslip, objPDC.REMARKS, _
                        BankId(objPDC), If(objPDC.PAY_IN_SLIP_NO = 0, Nothing, CObj(CStr(objPDC.PAY_IN_SLIP_NO))), If(objPDC.PAY_IN_SLIP_NO = 0, Nothing, CObj(objPDC.PAY_IN_SLIP_DATE.Date)), _
                        objPDC.UserId, Now, objPDC.SystemIp)
                    ' SEQ_ID counts 1, 2, 3 in row order. Every row of table 0 is written, because
                    ' no column is tested here, so the caller's table decides which invoices the
                    ' cheque settles.
                    Dim intSeq As Integer = 0
                    For Each dr As DataRow In dsInvoices.Tables(0).Rows
                        intSeq += 1
                        ' The row's DOC_ID becomes INV_ID, and the three amounts pass through Val.
                        Db.Execute(cn, "INSERT INTO SndPDCInvoice (DOC_ID, SEQ_ID, INV_ID, INV_AMT, ADJAMT, UNADJAMT) VALUES (?, ?, ?, ?, ?, ?)", _
                            strDocId, intSeq, dr("DOC_ID"), Val(dr("InvAmt") & ""), Val(dr("AdjtAmt") & ""), Val(dr("UnAdjtAmt") & ""))
                    Next
                    ' Runs after the invoice lines exist, inside the same transaction and before
                    ' the commit.
                    ChequeRegister.SyncPDC(cn, strDocId)
                    tx.Commit()
                End Using
            End Using
            ' The message shows the full DOC_ID from NextDocNo, not only the number.
            Return "PDC No " & strDocId & " Saved Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves the edited PDC (its bank book, pay-in slip and remarks; the cheque and invoices stay).</summary>
    Public Function Update(ByVal objPDC As WsPDCMaster.PDCCheques) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Only STATUS Y blocks the edit. A DOC_ID not on file reads as an empty
                    ' status, goes on, and updates nothing. The refusal comes back as the return
                    ' string, not as an exception, and the Return leaves before tx.Commit.
                    If CStr(Db.Scalar(cn, "SELECT STATUS FROM SndBlankcheque WHERE DOC_ID = ?", objPDC.DOC_ID) & "") = "Y" Then Return "This PDC is already converted into Receipt. It can't be edited."
                    ' The cheque number, date, amount, customer and invoices are not touched.
                    ' Unlike the deposit run, the values here replace the stored ones even when
                    ' they are Nothing. The same rule as Insert applies: a slip number of 0 clears
                    ' the slip number and slip date.
                    Db.Execute(cn, "UPDATE SndBlankcheque SET BANK_ID = ?, PAYINSLIPID = ?, REMARKS = ?, BANK_NAME = ?, BANK_BRANCH = ?, PAY_IN_SLIP_NO = ?, PAY_IN_SLIP_DATE = ?, " & _
                        "MODIFIED_BY = ?, MODIFIED_DATE = ?, SYSTEM_IP = ? WHERE DOC_ID = ?", BankId(objPDC), objPDC.Payinslip, objPDC.REMARKS, objPDC.BankName, objPDC.BranchName, _
                        If(objPDC.PAY_IN_SLIP_NO = 0, Nothing, CObj(CStr(objPDC.PAY_IN_SLIP_NO))), If(objPDC.PAY_IN_SLIP_NO = 0, Nothing, CObj(objPDC.PAY_IN_SLIP_DATE.Date)), _
                        objPDC.UserId, Now, objPDC.SystemIp, objPDC.DOC_ID)
                    ' Runs after the edit, on the same connection and inside the same transaction.
                    ChequeRegister.SyncPDC(cn, objPDC.DOC_ID)
                    tx.Commit()
                End Using
            End Using
            Return "PDC Updated Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Deletes a PDC not yet converted into a receipt, with its invoices.</summary>
    Public Function Delete(ByVal objPDC As WsPDCMaster.PDCCheques) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' This is the same guard as Update: only a deposited cheque is refused, and
                    ' the message is returned without committing.
                    If CStr(Db.Scalar(cn, "SELECT STATUS FROM SndBlankcheque WHERE DOC_ID = ?", objPDC.DOC_ID) & "") = "Y" Then Return "This PDC is already converted into Receipt. So Can't Delete."
                    ' The invoice lines are deleted before their cheque, all within the one
                    ' transaction. No row count is checked, so an id not on file still returns the
                    ' success message.
                    Db.Execute(cn, "DELETE FROM SndPDCInvoice WHERE DOC_ID = ?", objPDC.DOC_ID)
                    Db.Execute(cn, "DELETE FROM SndBlankcheque WHERE DOC_ID = ?", objPDC.DOC_ID)
                    ' Also clears the cheque's row from SndPDCheques, the list of cheques due.
                    Db.Execute(cn, "DELETE FROM SndPDCheques WHERE DOC_ID = ?", objPDC.DOC_ID)
                    tx.Commit()
                End Using
            End Using
            Return "PDC Deleted Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Shared Function BankId(ByVal objPDC As WsPDCMaster.PDCCheques) As Object
        ' Nothing, an empty string and the literal text "NULL" all become Nothing; any other value
        ' is stored as given.
        If objPDC.BankAccountNo Is Nothing OrElse objPDC.BankAccountNo = "" OrElse objPDC.BankAccountNo = "NULL" Then Return Nothing
        Return objPDC.BankAccountNo
    End Function

End Class

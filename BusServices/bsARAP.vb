Imports Mono.Data.Sqlite

''' <summary>
''' The account receivable/payable matching behind FrmArap. The ledger is the view SndArapLedger
''' (receipt/payment lines of SndTransact and the other areas' documents of SndDocument); a
''' matching (SndArap) sets an amount of a credit entry against a debit entry.
''' </summary>
Partial Public Class bsARAP

    Private Const strDocTypeName As String = "CASE l.DOC_TYPE WHEN 'IN' THEN 'Invoice' WHEN 'BR' THEN 'Bank Receipt' WHEN 'BP' THEN 'Bank Payment' " & _
        "WHEN 'JV' THEN 'Journal' WHEN 'CN' THEN 'Credit Note' WHEN 'DN' THEN 'Debit Note' WHEN 'CR' THEN 'Cheque Reversal' ELSE l.DOC_TYPE END"

    ''' <summary>
    ''' The account's open entries of the team (strLobId, "%" for all): table 0 (ArapTransactID,
    ''' ArapSeqID, TransactID, SeqID, Doc_ID, Acc_ID, LobName, Lob_Id, Doc_Type, Doc_Date,
    ''' Due_Date, user_Doc_No, doc_sub_type, DAmount, CAmount, ArapCreditAmt, ArapDebitAmt) and
    ''' InvInPDC (Inv_Id: invoices a pending post-dated cheque is attached to). strInvDocId limits
    ''' the list to that invoice.
    ''' </summary>
    Public Function GetArapDocuments(ByVal strLobId As String, ByVal strAccId As String, ByVal strInvDocId As String, ByVal strCallArap As String, _
                                     ByVal strCompId As String, ByVal strLocId As String, ByVal dtmLoginDate As Date) As DataSet
        Try
            Dim strSql As String = "SELECT * FROM (SELECT '' AS ArapTransactID, '' AS ArapSeqID, l.TRANSACT_ID AS TransactID, CAST(l.SEQ_ID AS TEXT) AS SeqID, " & _
                "l.TRANSACT_ID AS Doc_ID, l.ACC_ID AS Acc_ID, IFNULL(b.LOB_NAME, l.LOB_ID) AS LobName, l.LOB_ID AS Lob_Id, " & strDocTypeName & " AS Doc_Type, " & _
                "strftime('%d/%m/%Y', l.DOC_DATE) AS Doc_Date, strftime('%d/%m/%Y', l.DUE_DATE) AS Due_Date, IFNULL(l.USER_DOC_NO, '') AS user_Doc_No, " & _
                "IFNULL(l.DOC_SUB_TYPE, '') AS doc_sub_type, l.DR_AMT AS DAmount, l.CR_AMT AS CAmount, " & _
                "IFNULL((SELECT SUM(a.AMOUNT) FROM SndArap a WHERE IFNULL(a.REVERSED, 'N') = 'N' AND a.DR_ID = l.TRANSACT_ID AND a.DR_SEQ = l.SEQ_ID), 0.0) AS ArapCreditAmt, " & _
                "IFNULL((SELECT SUM(a.AMOUNT) FROM SndArap a WHERE IFNULL(a.REVERSED, 'N') = 'N' AND a.CR_ID = l.TRANSACT_ID AND a.CR_SEQ = l.SEQ_ID), 0.0) AS ArapDebitAmt, l.DOC_DATE AS SortDate " & _
                "FROM SndArapLedger l LEFT JOIN SndHoLob b ON b.LOB_ID = l.LOB_ID " & _
                "WHERE l.ACC_ID = ? AND l.COM_ID = ? AND l.LOC_ID = ? AND IFNULL(l.LOB_ID, '') LIKE ? AND l.STATUS <> 'C' AND (? = '' OR l.TRANSACT_ID = ?)) x " & _
                "WHERE ROUND(x.DAmount - x.ArapCreditAmt, 2) <> 0 OR ROUND(x.CAmount - x.ArapDebitAmt, 2) <> 0 ORDER BY x.SortDate, x.TransactID, x.SeqID"
            Dim ds As DataSet = Db.GetDataSet("ArapDocuments", strSql, strAccId, strCompId, strLocId, IIf(Trim(strLobId) = "", "%", strLobId), Trim(strInvDocId & ""), Trim(strInvDocId & ""))
            Return Db.Fill(ds, "InvInPDC", "SELECT DISTINCT i.INV_ID AS Inv_Id FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID " & _
                "WHERE c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y' AND c.ACC_ID = ? AND c.COM_ID = ?", strAccId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The matchings a saved line made (strTransactId/strSeqId: the line of the receipt), one row a
    ''' document it was set against, with the columns ShowArapDetails reads.
    ''' </summary>
    Public Function ViewArapDocuments(ByVal strAccId As String, ByVal strTransactId As String, ByVal strSeqId As String, ByVal strAmtOrDeduc As String, _
                                      ByVal strCompId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("ArapDocuments", "SELECT a.TRANSACT_ID AS ArapTransactID, CAST(a.SEQ_ID AS TEXT) AS ArapSeqID, l.TRANSACT_ID AS TransactID, " & _
                "l.TRANSACT_ID AS Doc_ID, l.ACC_ID AS Acc_ID, l.LOB_ID AS Lob_Id, l.LOB_ID AS DocLobID, a.LOB_ID AS TransactLobID, " & strDocTypeName & " AS Doc_Type, " & _
                "strftime('%d/%m/%Y', l.DOC_DATE) AS Doc_Date, strftime('%d/%m/%Y', l.DUE_DATE) AS Due_Date, IFNULL(l.USER_DOC_NO, '') AS User_Doc_No, " & _
                "IFNULL(l.DOC_SUB_TYPE, '') AS doc_sub_type, l.DR_AMT AS DAmount, l.CR_AMT AS CAmount, " & _
                "CASE WHEN a.DR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS AdjustDebitAmount, CASE WHEN a.CR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS AdjustCreditAmount, " & _
                "CASE WHEN a.DR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS ArapCreditAmt, CASE WHEN a.CR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS ArapDebitAmt, " & _
                "IFNULL(a.DISCOUNT, 0) AS Discount, 'Y' AS yn " & _
                "FROM SndArap a JOIN SndArapLedger l ON (l.TRANSACT_ID = a.DR_ID AND l.SEQ_ID = a.DR_SEQ AND a.CR_ID = ? AND a.CR_SEQ = ?) " & _
                "OR (l.TRANSACT_ID = a.CR_ID AND l.SEQ_ID = a.CR_SEQ AND a.DR_ID = ? AND a.DR_SEQ = ?) " & _
                "WHERE IFNULL(a.REVERSED, 'N') = 'N' AND a.ACC_ID = ? AND a.COM_ID = ? AND a.LOC_ID = ?", strTransactId, Val(strSeqId), strTransactId, Val(strSeqId), strAccId, strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when a pending post-dated cheque is attached to the invoice.</summary>
    Public Function InvoiceAttached(ByVal strInvId As String, ByVal strCompId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID WHERE i.INV_ID = ? AND c.COM_ID = ? AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y'", strInvId, strCompId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The amount of the pending post-dated cheques/DDs attached to the invoice.</summary>
    Public Function GetDDValue(ByVal strInvId As String, ByVal strCompId As String) As Double
        Try
            Return Val(Db.Scalar("SELECT IFNULL(SUM(i.ADJAMT), 0) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID WHERE i.INV_ID = ? AND c.COM_ID = ? AND c.STATUS = 'N'", strInvId, strCompId) & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The amount attached to the invoice (pending cheques/DDs), into dblAmount.</summary>
    Public Sub AttachedDDAmt(ByVal strInvId As String, ByRef dblAmount As Double)
        Try
            dblAmount = Val(Db.Scalar("SELECT IFNULL(SUM(i.ADJAMT), 0) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID WHERE i.INV_ID = ? AND c.STATUS = 'N'", strInvId) & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' True when the customer's invoices of the team must be settled in full with their adjustment:
    ''' when an invoice of the account in the team has a pending post-dated cheque attached.
    ''' </summary>
    Public Function IsMandtoryCD(ByVal strAccId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID JOIN SndDocument d ON d.DOC_ID = i.INV_ID " & _
                "WHERE d.ACC_ID = ? AND IFNULL(d.LOB_ID, '') LIKE ? AND d.LOC_ID = ? AND d.COM_ID = ? AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y'", _
                strAccId, IIf(Trim(strLobId & "") = "", "%", strLobId), strLocId, strCompId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sets the invoice against the customer's open credit entries (oldest first) up to dblAmount;
    ''' a message in objArap.ErrorMessage when nothing could be set.
    ''' </summary>
    Public Sub AdjustInvoice(ByVal strInvId As String, ByVal dblAmount As Double, ByVal blnDirectClearance As Boolean, ByVal objLog As WSArap.fnaLog, ByVal objArap As WSArap.ARAP)
        Try
            objArap.ErrorMessage = ""
            If dblAmount <= 0 Then Exit Sub
            Dim dsInv As DataSet = Db.GetDataSet("Inv", "SELECT TRANSACT_ID, SEQ_ID, ACC_ID, LOB_ID FROM SndArapLedger WHERE TRANSACT_ID = ? AND DR_AMT <> 0", strInvId)
            If dsInv.Tables(0).Rows.Count = 0 Then
                objArap.ErrorMessage = "Invoice " & strInvId & " not found."
                Exit Sub
            End If
            Dim drInv As DataRow = dsInv.Tables(0).Rows(0)
            Dim dsCr As DataSet = GetArapDocuments(drInv("LOB_ID") & "", drInv("ACC_ID") & "", "", "IN", objLog.CompCode, objLog.LocCode, objLog.LogDate)
            Dim lstEntries As New List(Of ArapEntry)
            lstEntries.Add(New ArapEntry(strInvId, CInt(drInv("SEQ_ID")), True, dblAmount))
            For Each dr As DataRow In dsCr.Tables(0).Rows
                Dim dblOpen As Double = Val(dr("CAmount") & "") - Val(dr("ArapDebitAmt") & "")
                If dblOpen > 0 Then lstEntries.Add(New ArapEntry(dr("TransactID") & "", CInt(Val(dr("SeqID") & "")), False, dblOpen))
            Next
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Match(cn, strInvId, drInv("ACC_ID") & "", drInv("LOB_ID") & "", lstEntries, objLog.CompCode, objLog.LocCode, objLog.LogDate, objLog.UserId)
                    tx.Commit()
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records the matchings of the Details rows (DocID/SeqID with AdjustDebitAmount or
    ''' AdjustCreditAmount, Yn = Y) against the document strDocId for the account and team.
    ''' </summary>
    Public Sub InsertUnadjustedMatch(ByVal strLobId As String, ByVal strAccId As String, ByVal strAmtOrDeduc As String, ByVal strCallArap As String, _
                                     ByVal strDocId As String, ByVal dtmDocDate As Date, ByVal dblAmount As Double, ByVal dsDetails As DataSet, ByVal strRemarks As String, _
                                     ByVal objLog As WSArap.fnaLog, ByVal objArap As WSArap.ARAP)
        Try
            objArap.ErrorMessage = ""
            Dim lstEntries As New List(Of ArapEntry)
            lstEntries.Add(New ArapEntry(strDocId, 1, strAmtOrDeduc = "Amount", dblAmount))
            AddDetails(lstEntries, dsDetails.Tables(0), "DocID")
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Match(cn, strDocId, strAccId, strLobId, lstEntries, objLog.CompCode, objLog.LocCode, objLog.LogDate, objLog.UserId)
                    tx.Commit()
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>One side of a matching: a ledger entry and the amount of it still to set.</summary>
    Friend Class ArapEntry
        Public Id As String
        Public Seq As Integer
        Public IsDebit As Boolean
        Public Amount As Double
        Public Discount As Double
        Public Sub New(ByVal strId As String, ByVal intSeq As Integer, ByVal blnDebit As Boolean, ByVal dblAmount As Double)
            Id = strId : Seq = intSeq : IsDebit = blnDebit : Amount = Math.Round(dblAmount, 2)
        End Sub
    End Class

    ''' <summary>Adds the adjusted rows of a grid table (AdjustDebitAmount: a debit entry set; AdjustCreditAmount: a credit entry set).</summary>
    Friend Shared Sub AddDetails(ByVal lstEntries As List(Of ArapEntry), ByVal dt As DataTable, ByVal strIdCol As String)
        For Each dr As DataRow In dt.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            Dim strId As String = Trim(dr(strIdCol) & "")
            If strId = "" Then Continue For
            Dim intSeq As Integer = CInt(Val(dr("SeqID") & ""))
            If intSeq = 0 Then intSeq = 1
            Dim dblDr As Double = Val(dr("AdjustDebitAmount") & "")
            Dim dblCr As Double = Val(dr("AdjustCreditAmount") & "")
            If dblDr <> 0 Then
                Dim objEntry As New ArapEntry(strId, intSeq, True, dblDr)
                If dt.Columns.Contains("Discount") Then objEntry.Discount = Val(dr("Discount") & "")
                lstEntries.Add(objEntry)
            End If
            If dblCr <> 0 Then lstEntries.Add(New ArapEntry(strId, intSeq, False, dblCr))
        Next
    End Sub

    ''' <summary>Sets the debit entries against the credit entries in their order, writing one SndArap row a pair.</summary>
    Friend Shared Sub Match(ByVal cn As SqliteConnection, ByVal strTransactId As String, ByVal strAccId As String, ByVal strLobId As String, ByVal lstEntries As List(Of ArapEntry), _
                            ByVal strCompId As String, ByVal strLocId As String, ByVal dtmDate As Date, ByVal strUserId As String)
        Dim lstDr As List(Of ArapEntry) = lstEntries.FindAll(Function(x) x.IsDebit And x.Amount > 0)
        Dim lstCr As List(Of ArapEntry) = lstEntries.FindAll(Function(x) Not x.IsDebit And x.Amount > 0)
        Dim intSeq As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(SEQ_ID), 0) FROM SndArap WHERE TRANSACT_ID = ?", strTransactId))
        Dim i As Integer = 0, j As Integer = 0
        While i < lstDr.Count And j < lstCr.Count
            Dim dblAmt As Double = Math.Round(Math.Min(lstDr(i).Amount, lstCr(j).Amount), 2)
            If dblAmt > 0 Then
                intSeq += 1
                Db.Execute(cn, "INSERT INTO SndArap (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DR_ID, DR_SEQ, CR_ID, CR_SEQ, AMOUNT, DISCOUNT, ADJ_DATE, CREATED_BY, CREATED_DATE) " & _
                    "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strTransactId, intSeq, strCompId, strLocId, strLobId, strAccId, lstDr(i).Id, lstDr(i).Seq, _
                    lstCr(j).Id, lstCr(j).Seq, dblAmt, lstDr(i).Discount, dtmDate, strUserId, Now)
                lstDr(i).Discount = 0
            End If
            lstDr(i).Amount = Math.Round(lstDr(i).Amount - dblAmt, 2)
            lstCr(j).Amount = Math.Round(lstCr(j).Amount - dblAmt, 2)
            If lstDr(i).Amount <= 0 Then i += 1
            If lstCr(j).Amount <= 0 Then j += 1
        End While
    End Sub

End Class

Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Journal vouchers: the header in SndDocument (DOC_TYPE JV; DOC_SUB_TYPE JV, or RA for the R&amp;A
''' vouchers of FrmRAJournalVoucher), one SndTransact line an account and team (DR_AMT the debit,
''' CR_AMT the credit), and the adjustments FrmArap made for the lines in SndArap.
''' </summary>
Partial Public Class bsJournalEntry

    Friend Const DOC_TYPE_JV As String = "JV"

#Region " Lookups "

    ''' <summary>The company's teams: Lob_Name, Lob_ID.</summary>
    Public Function GetLob(ByVal strCompId As String, ByVal strLobId As String, ByVal strAll As String) As DataSet
        Return New bsBankReceipt().GetLob(strCompId, strLobId, strAll)
    End Function

    ''' <summary>The active accounts (customers, suppliers, GL) usable at the location: Acc_name, Acc_ID, Tax_Base, ACC_CODE.</summary>
    Public Function GetAccounts(ByVal strCompId As String, ByVal strLocId As String, ByVal strWhere As String, ByVal strKind As String, ByVal strOther As String) As DataSet
        Return New bsBankReceipt().GetAccounts(strCompId, strLocId, "", strWhere, strKind, strOther)
    End Function

    ''' <summary>
    ''' The active accounts usable at the location for the team: customers of the team (or of no
    ''' team) and every other account: Acc_name, Acc_ID, Tax_Base, ACC_CODE.
    ''' </summary>
    Public Function GetActiveAccounts(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strWhere As String, ByVal strKind As String) As DataSet
        Try
            Return Db.GetDataSet("Accounts", "SELECT ACC_NAME AS Acc_name, ACC_ID AS Acc_ID, IFNULL(TAX_BASE, '') AS Tax_Base, IFNULL(ACC_CODE, ACC_ID) AS ACC_CODE FROM SndAccounts " & _
                "WHERE IFNULL(COM_ID, ?) = ? AND IFNULL(ACTIVE, 'Y') = 'Y' AND (IFNULL(LOC_ID, '') IN ('', ?) OR ACC_TYPE = 'G') " & _
                "AND (IFNULL(ACC_TYPE, 'D') <> 'D' OR IFNULL(LOB_ID, '') IN ('', ?)) " & strWhere & " ORDER BY ACC_NAME", strCompId, strCompId, strLocId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Find "

    ''' <summary>
    ''' The journal vouchers of the location (strWhere: the form's " AND SndDocument.…" conditions,
    ''' dates as 'MM/dd/yyyy'): Doc_ID, Doc_Type, Doc_Date, User_Doc_No, Doc_No, Remarks.
    ''' </summary>
    Public Function GetJvDocuments(ByVal strCompId As String, ByVal strLocId As String, ByVal strWhere As String) As DataSet
        Try
            Return Db.GetDataSet("JV", "SELECT SndDocument.DOC_ID AS Doc_ID, SndDocument.DOC_TYPE AS Doc_Type, strftime('%d/%m/%Y', SndDocument.DOC_DATE) AS Doc_Date, " & _
                "SndDocument.USER_DOC_NO AS User_Doc_No, SndDocument.DOC_NO AS Doc_No, SndDocument.REMARKS AS Remarks FROM SndDocument " & _
                "WHERE SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND SndDocument.DOC_TYPE = ? " & SqlDates(strWhere) & " ORDER BY SndDocument.DOC_NO", _
                strCompId, strLocId, DOC_TYPE_JV)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The lines of a voucher (table 0: Doc_ID, User_Doc_No, Doc_No, Doc_Date, Remarks, Lob_ID,
    ''' lob_name, Seq_Id, Acc_ID, Acc_Code, Acc_Name, DAmount, CAmount) and, in dsFilter, the
    ''' adjustments its lines made (ACC_ID, LOB_ID, DocID, doc_type, doc_date, USER_DOC_NO,
    ''' AdjustDebitAmount, AdjustCreditAmount).
    ''' </summary>
    Public Function GetJvData(ByVal strCompId As String, ByVal strLocId As String, ByVal strDocId As String, ByRef dsFilter As DataSet, ByVal strOther As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("JV", "SELECT d.DOC_ID AS Doc_ID, d.USER_DOC_NO AS User_Doc_No, d.DOC_NO AS Doc_No, d.DOC_DATE AS Doc_Date, d.REMARKS AS Remarks, " & _
                "IFNULL(t.LOB_ID, '') AS Lob_ID, IFNULL(b.LOB_NAME, '') AS lob_name, t.SEQ_ID AS Seq_Id, t.ACC_ID AS Acc_ID, IFNULL(a.ACC_CODE, t.ACC_ID) AS Acc_Code, " & _
                "IFNULL(a.ACC_NAME, t.ACC_ID) AS Acc_Name, IFNULL(t.DR_AMT, 0) AS DAmount, IFNULL(t.CR_AMT, 0) AS CAmount " & _
                "FROM SndDocument d JOIN SndTransact t ON t.TRANSACT_ID = d.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = t.ACC_ID LEFT JOIN SndHoLob b ON b.LOB_ID = t.LOB_ID " & _
                "WHERE d.DOC_ID = ? AND d.COM_ID = ? AND d.LOC_ID = ? ORDER BY t.SEQ_ID", strDocId, strCompId, strLocId)
            If dsFilter Is Nothing Then dsFilter = New DataSet
            Db.Fill(dsFilter, "Arap", "SELECT a.ACC_ID, a.LOB_ID, l.TRANSACT_ID AS DocID, l.DOC_TYPE AS doc_type, strftime('%d/%m/%Y', l.DOC_DATE) AS doc_date, " & _
                "IFNULL(l.USER_DOC_NO, '') AS USER_DOC_NO, CASE WHEN a.DR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS AdjustDebitAmount, " & _
                "CASE WHEN a.CR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS AdjustCreditAmount " & _
                "FROM SndArap a JOIN SndArapLedger l ON (a.CR_ID = ? AND l.TRANSACT_ID = a.DR_ID AND l.SEQ_ID = a.DR_SEQ) OR (a.DR_ID = ? AND l.TRANSACT_ID = a.CR_ID AND l.SEQ_ID = a.CR_SEQ) " & _
                "WHERE IFNULL(a.REVERSED, 'N') = 'N' ORDER BY l.DOC_DATE", strDocId, strDocId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Save "

    ''' <summary>
    ''' Saves a journal voucher from the grid table (LOBID, AccountId, Description, Amount = debit,
    ''' Deductions = credit; a row with both amounts comes twice, once for each side, and is kept
    ''' once) and records the adjustments of dsArap (TranAccountID, DocLobID, DocID, SeqID,
    ''' AdjustDebitAmount, AdjustCreditAmount, Discount) against its lines. Its number, or
    ''' "ERROR : …".
    ''' </summary>
    Public Function InsertData(ByVal objJV As WsJournalEntry.JV, ByVal objLog As WsJournalEntry.LogData, ByVal dsJV As DataSet, ByVal dsArap As DataSet, _
                               ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            If dsJV Is Nothing OrElse dsJV.Tables.Count = 0 Then Return "ERROR : No account lines to save."
            Dim lstLines As New List(Of Object())
            Dim strLast As String = ""
            For Each dr As DataRow In dsJV.Tables(0).Rows
                Dim dblDr As Double = Math.Round(Val(dr("Amount") & ""), 2)
                Dim dblCr As Double = Math.Round(Val(dr("Deductions") & ""), 2)
                If dblDr = 0 And dblCr = 0 Then Continue For
                Dim strKey As String = dr("LOBID") & "|" & dr("AccountId") & "|" & dblDr & "|" & dblCr
                If strKey = strLast Then Continue For
                strLast = strKey
                lstLines.Add(New Object() {Trim(dr("LOBID") & ""), Trim(dr("AccountId") & ""), dblDr, dblCr, dr("Description") & ""})
            Next
            If lstLines.Count = 0 Then Return "ERROR : No account lines to save."
            Dim dblTotDr As Double = 0, dblTotCr As Double = 0
            For Each objLine As Object() In lstLines
                dblTotDr += CDbl(objLine(2)) : dblTotCr += CDbl(objLine(3))
            Next
            If Math.Round(dblTotDr, 2) <> Math.Round(dblTotCr, 2) Then Return "ERROR : Debits & Credits should match."
            Dim dtDoc As Date = IIf(objJV.gBlnSystemDocDate, objLog.LogDate, objJV.DocumentDate)
            Dim strResult As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim strDocId As String = NewDocument(cn, objJV, objLog, "JV", dtDoc.Date, Math.Round(dblTotDr, 2), strResult)
                    If strDocId = "" Then Return strResult
                    Dim intSeq As Integer = 0
                    For Each objLine As Object() In lstLines
                        intSeq += 1
                        Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, intSeq, objLog.CompCode, objLog.LocCode, objLine(0), objLine(1), dtDoc.Date, objLine(2), objLine(3), objLine(4))
                    Next
                    SaveArap(cn, strDocId, dsArap, objLog.CompCode, objLog.LocCode, dtDoc, objLog.UserId)
                    tx.Commit()
                End Using
            End Using
            Return strResult
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes the voucher's SndDocument row (number from the location's vouchers, or the one the
    ''' user typed when the system does not number them); its DOC_ID, with the number in strNo, or
    ''' "" with the reason in strNo.
    ''' </summary>
    Friend Shared Function NewDocument(ByVal cn As SqliteConnection, ByVal objJV As WsJournalEntry.JV, ByVal objLog As WsJournalEntry.LogData, ByVal strSubType As String, _
                                       ByVal dtDoc As Date, ByVal dblAmount As Double, ByRef strNo As String) As String
        Dim intNo As Integer
        Dim intNext As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", objLog.CompCode, objLog.LocCode, DOC_TYPE_JV))
        If objJV.gBlnSystemDocDate Or Trim(objJV.DocumentNumber & "") = "" Or Trim(objJV.DocumentNumber & "") = "<New>" Then
            intNo = intNext
            strNo = CStr(intNo)
        Else
            strNo = Trim(objJV.DocumentNumber)
            If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND USER_DOC_NO = ?", objLog.CompCode, objLog.LocCode, DOC_TYPE_JV, strNo)) > 0 Then
                strNo = "ERROR : Voucher No. " & strNo & " is Already Present."
                Return ""
            End If
            intNo = IIf(IsNumeric(strNo), CInt(Val(strNo)), intNext)
        End If
        Dim strDocId As String = objLog.LocCode & "/" & DOC_TYPE_JV & "/" & intNo.ToString("000000")
        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndDocument WHERE DOC_ID = ?", strDocId)) > 0 Then strDocId = objLog.LocCode & "/" & DOC_TYPE_JV & "/" & intNext.ToString("000000")
        Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, DOC_AMT, REMARKS, STATUS, CREATED_BY, CREATED_DATE) " & _
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?)", strDocId, objLog.CompCode, objLog.LocCode, objLog.LOB, DOC_TYPE_JV, strSubType, intNo, strNo, dtDoc, dblAmount, objJV.Remarks, objLog.UserId, Now)
        Return strDocId
    End Function

    ''' <summary>Records the adjustments of the ARAP table against the voucher's lines of the same account and team.</summary>
    Private Sub SaveArap(ByVal cn As SqliteConnection, ByVal strDocId As String, ByVal dsArap As DataSet, ByVal strCompId As String, ByVal strLocId As String, ByVal dtDoc As Date, ByVal strUserId As String)
        If dsArap Is Nothing OrElse dsArap.Tables.Count = 0 Then Exit Sub
        Dim dt As DataTable = dsArap.Tables(0)
        If Not dt.Columns.Contains("TranAccountID") Then Exit Sub
        Dim dsLines As New DataSet
        Using cmd As New SqliteCommand("SELECT SEQ_ID, ACC_ID, IFNULL(LOB_ID, '') AS LOB_ID, DR_AMT, CR_AMT FROM SndTransact WHERE TRANSACT_ID = @p ORDER BY SEQ_ID", cn)
            cmd.Parameters.AddWithValue("@p", strDocId)
            Using da As New SqliteDataAdapter(cmd)
                da.Fill(dsLines)
            End Using
        End Using
        For Each drLine As DataRow In dsLines.Tables(0).Rows
            Dim strAcc As String = drLine("ACC_ID") & ""
            Dim strLob As String = drLine("LOB_ID") & ""
            Dim dblDr As Double = Val(drLine("DR_AMT") & ""), dblCr As Double = Val(drLine("CR_AMT") & "")
            Dim dtRows As DataTable = dt.Clone()
            For Each dr As DataRow In dt.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                If Trim(dr("TranAccountID") & "") = strAcc And Trim(dr("DocLobID") & "") = strLob Then dtRows.ImportRow(dr)
            Next
            If dtRows.Rows.Count = 0 Then Continue For
            Dim lstEntries As New List(Of bsARAP.ArapEntry)
            lstEntries.Add(New bsARAP.ArapEntry(strDocId, CInt(drLine("SEQ_ID")), dblDr > dblCr, Math.Abs(dblDr - dblCr)))
            bsARAP.AddDetails(lstEntries, dtRows, "DocID")
            bsARAP.Match(cn, strDocId, strAcc, strLob, lstEntries, strCompId, strLocId, dtDoc, strUserId)
        Next
    End Sub

#End Region

    ''' <summary>The form's date literals 'MM/dd/yyyy' as the stored text 'yyyy-MM-dd 00:00:00', so that they compare with the DATETIME columns.</summary>
    Friend Shared Function SqlDates(ByVal strSql As String) As String
        Return Regex.Replace(strSql & "", "'(\d{1,2})/(\d{1,2})/(\d{4})'", _
            Function(m As Match) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & " 00:00:00'")
    End Function

End Class

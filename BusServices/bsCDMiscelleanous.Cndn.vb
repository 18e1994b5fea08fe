Imports System.Text.RegularExpressions

''' <summary>
''' Credit and debit notes (FrmCNDN, claim settlement, the price difference forms): a note is a
''' SndDocument row (CRNT/DBNT, a request CNRQ/DNRQ) with its SndCNDN row, account lines in
''' SndTransact and, for the DOS print, rows in SndRptCNDNMiscellaneous.
''' </summary>
Partial Public Class bsCDMiscelleanous

    Public Property DocType As String
    Public Property SubDocType As String
    Public Property CDDocType As String
    Public Property Status As String

    ''' <summary>The document codes of a note or request: CRNT/CNRQ on the credit side, DBNT/DNRQ on the debit side.</summary>
    Public Function setbsProperties(ByVal blnCN As Boolean, ByVal blnRequest As Boolean) As bsCDMiscelleanous
        Dim objMisc As New bsCDMiscelleanous
        If blnCN Then
            objMisc.DocType = IIf(blnRequest, "CNRQ", "CRNT") : objMisc.CDDocType = "C" : objMisc.Status = "CN"
        Else
            objMisc.DocType = IIf(blnRequest, "DNRQ", "DBNT") : objMisc.CDDocType = "D" : objMisc.Status = "DN"
        End If
        objMisc.SubDocType = IIf(blnRequest, IIf(blnCN, "CA", "DA"), objMisc.Status)
        Return objMisc
    End Function

    ''' <summary>
    ''' The reasons of the note kind (table ReasonMisc: REASON_NAME, REASON_ID, IsSystem,
    ''' IsMiscellaneous; the miscellaneous reasons of SOURCE_ID C or D), the ledger accounts (table
    ''' Accounts: ACC_ID, ACC_NAME) and the reason type itself (table Reason).
    ''' </summary>
    Public Function FillReasonAndAcc(ByVal strLocId As String, ByVal strCompId As String, ByVal blnCN As Boolean, ByVal strCDReasonType As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("ReasonMisc", "SELECT REASON_NAME, REASON_ID, IFNULL(IS_SYSTEM, 'N') AS IsSystem, IFNULL(IS_MISC, 'N') AS IsMiscellaneous FROM SndHoReason " & _
                "WHERE SOURCE_ID = ? AND IFNULL(IS_MISC, 'N') = 'Y' AND IFNULL(LOC_ID, ?) IN (?, 'HDOF') ORDER BY REASON_NAME", IIf(blnCN, "C", "D"), strLocId, strLocId)
            FillAccounts(ds, strCompId)
            Db.Fill(ds, "Reason", "SELECT REASON_ID, REASON_NAME FROM SndHoReason WHERE REASON_ID = ?", strCDReasonType & "")
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Friend Shared Sub FillAccounts(ByVal ds As DataSet, ByVal strCompId As String)
        Db.Fill(ds, "Accounts", "SELECT ACC_ID, ACC_NAME FROM SndAccounts WHERE ACC_TYPE = 'G' AND IFNULL(COM_ID, ?) = ? AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_ID", strCompId, strCompId)
    End Sub

    ''' <summary>True when the ledger account is set up (an active GL account of that id).</summary>
    Public Function CheckGL(ByVal strAccId As String, ByVal strLocId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndAccounts WHERE ACC_ID = ? AND ACC_TYPE = 'G' AND IFNULL(LOC_ID, ?) IN (?, 'HDOF')", strAccId, strLocId, strLocId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>"" when the reference date may be used (not after the login date); else the message.</summary>
    Public Function validateDate(ByVal objPicker As Object, ByVal strCompId As String, ByVal strYear As String, ByVal dtLoginDate As Date) As String
        Try
            Dim dtValue As Date = CDate(objPicker.Value).Date
            If dtValue > dtLoginDate.Date Then Return "Date cannot be greater than " & dtLoginDate.ToString("dd/MM/yyyy")
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves a credit/debit note: see SaveNotes. Returns "... Saved Successfully" with the numbers.</summary>
    Public Function InsertCNDN(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                               ByVal strSubDocType As String, ByVal strCDDocType As String, ByVal strYear As String, ByVal dtDocDate As Date, ByVal strRemarks As String, _
                               ByVal strUserId As String, ByVal strCDReasonType As String, ByVal strMiscReasonId As String, ByVal strAmount As String, ByVal strMainId As String, _
                               ByVal strRefNo As String, ByVal strRefDate As String, ByVal strGLAccId As String, ByVal strStatus As String, ByVal strCurrency As String, _
                               ByVal strExchangeRate As String, ByVal strAccId As String, ByVal arrCustomerDetails() As WSCDMiscelleanous.CustomerDetails, _
                               ByVal dsGST As DataSet, ByVal objDiscReason As Object) As String
        Return SaveNotes(False, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, dtDocDate, strRemarks, strUserId, strCDReasonType, strMiscReasonId, _
                         strAmount, strMainId, strRefNo, strRefDate, strGLAccId, strStatus, strCurrency, strExchangeRate, strAccId, arrCustomerDetails, dsGST, objDiscReason)
    End Function

    ''' <summary>Saves a request for a note; it waits for approval (APPROVAL_STATUS N) and posts nothing.</summary>
    Public Function InsertCNDNRequest(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                               ByVal strSubDocType As String, ByVal strCDDocType As String, ByVal strYear As String, ByVal dtDocDate As Date, ByVal strRemarks As String, _
                               ByVal strUserId As String, ByVal strCDReasonType As String, ByVal strMiscReasonId As String, ByVal strAmount As String, ByVal strMainId As String, _
                               ByVal strRefNo As String, ByVal strRefDate As String, ByVal strGLAccId As String, ByVal strStatus As String, ByVal strCurrency As String, _
                               ByVal strExchangeRate As String, ByVal strAccId As String, ByVal arrCustomerDetails() As WSCDMiscelleanous.CustomerDetails, _
                               ByVal dsGST As DataSet, ByVal objDiscReason As Object) As String
        Return SaveNotes(True, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, dtDocDate, strRemarks, strUserId, strCDReasonType, strMiscReasonId, _
                         strAmount, strMainId, strRefNo, strRefDate, strGLAccId, strStatus, strCurrency, strExchangeRate, strAccId, arrCustomerDetails, dsGST, objDiscReason)
    End Function

    ''' <summary>
    ''' One note for the customer strAccId (or one per customer of arrCustomerDetails, each with its
    ''' DocValue and invoice), in one transaction. The GST split comes from table GSTDtls of dsGST
    ''' (AMOUNT the base, CGSTAMT/SGSTAMT/IGSTAMT, HSNCODE); without it the whole amount is the base.
    ''' </summary>
    Private Function SaveNotes(ByVal blnRequest As Boolean, ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, _
                               ByVal strDocType As String, ByVal strSubDocType As String, ByVal dtDocDate As Date, ByVal strRemarks As String, ByVal strUserId As String, _
                               ByVal strCDReasonType As String, ByVal strMiscReasonId As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, _
                               ByVal strRefDate As String, ByVal strGLAccId As String, ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, _
                               ByVal strAccId As String, ByVal arrCustomerDetails() As WSCDMiscelleanous.CustomerDetails, ByVal dsGST As DataSet, ByVal objDiscReason As Object) As String
        Try
            Dim lstNotes As New List(Of Object())
            If arrCustomerDetails Is Nothing OrElse arrCustomerDetails.Length = 0 Then
                lstNotes.Add(New Object() {strAccId, Val(strAmount), strMainId})
            Else
                For Each objCust As WSCDMiscelleanous.CustomerDetails In arrCustomerDetails
                    If objCust Is Nothing Then Continue For
                    lstNotes.Add(New Object() {objCust.CustNo, Val(objCust.DocValue), objCust.InvoiceId})
                Next
            End If
            Dim drGST As DataRow = Nothing
            If dsGST IsNot Nothing AndAlso dsGST.Tables.Contains("GSTDtls") AndAlso dsGST.Tables("GSTDtls").Rows.Count > 0 Then drGST = dsGST.Tables("GSTDtls").Rows(0)
            Dim dtRef As Object = DBNull.Value
            Dim dtParsed As Date
            If Trim(strRefDate & "") <> "" AndAlso Date.TryParse(strRefDate, dtParsed) Then dtRef = dtParsed
            Dim strDiscReason As Object = IIf(objDiscReason Is Nothing OrElse IsDBNull(objDiscReason), DBNull.Value, CStr(objDiscReason & ""))
            Dim lstNos As New List(Of String)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each objNote As Object() In lstNotes
                        Dim strCust As String = CStr(objNote(0) & "")
                        Dim dblTotal As Double = CDbl(objNote(1))
                        If strCust = "" Then Throw New ApplicationException("Select Customer")
                        If dblTotal <= 0 Then Throw New ApplicationException("Amount must be greater than zero")
                        Dim dblBase As Double = dblTotal, dblCgst As Double = 0, dblSgst As Double = 0, dblIgst As Double = 0
                        Dim dblCgstPc As Double = 0, dblSgstPc As Double = 0, dblIgstPc As Double = 0, dblRound As Double = 0
                        Dim strHsn As String = "", strTaxBase As String = ""
                        If drGST IsNot Nothing AndAlso lstNotes.Count = 1 Then
                            dblCgst = Val(drGST("CGSTAMT") & "") : dblSgst = Val(drGST("SGSTAMT") & "") : dblIgst = Val(drGST("IGSTAMT") & "")
                            dblCgstPc = Val(drGST("CGST") & "") : dblSgstPc = Val(drGST("SGST") & "") : dblIgstPc = Val(drGST("IGST") & "")
                            dblRound = Val(drGST("RNDOFF") & "")
                            dblBase = IIf(Val(drGST("AMOUNT") & "") > 0, Val(drGST("AMOUNT") & ""), dblTotal - dblCgst - dblSgst - dblIgst)
                            strHsn = drGST("HSNCODE") & "" : strTaxBase = drGST("TAX_BASE") & ""
                        End If
                        Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", strCompId, strLocId, strDocType))
                        Dim strDocId As String = strLocId & "/" & strDocType & "/" & Format(intNo, "000000")
                        Dim strUserNo As String = strDocType & "/" & Format(intNo, "000000")
                        Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE, " & _
                            "ORDER_REF_NO, ORDER_REF_DATE, REMARKS, STATUS, DR_CR, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, strCompId, strLocId, strLobId, strDocType, strSubDocType, intNo, strUserNo, dtDocDate.Date, IIf(blnRequest, DBNull.Value, strCust), dblTotal, dtDocDate.Date, _
                            strRefNo & "", dtRef, strRemarks & "", "N", IIf(blnCN, "C", "D"), strUserId, Now)
                        Db.Execute(cn, "INSERT INTO SndCNDN (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, REASON_ID, MISC_REASON_ID, GL_ACC_ID, MAIN_ID, REF_NO, REF_DATE, TAX_BASE, " & _
                            "BASE_AMOUNT, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, RNDOFF, HSN_CODE, DOC_VALUE, STATUS, APPROVAL_STATUS, DISC_REASON_ID, CURRENCY, EXCHANGE_RATE, " & _
                            "CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, strCompId, strLocId, strLobId, strCust, strCDReasonType & "", strMiscReasonId & "", strGLAccId & "", objNote(2) & "", strRefNo & "", dtRef, strTaxBase, _
                            dblBase, dblCgstPc, dblSgstPc, dblIgstPc, dblCgst, dblSgst, dblIgst, dblRound, strHsn, dblTotal, strStatus & "", IIf(blnRequest, "N", DBNull.Value), strDiscReason, _
                            strCurrency & "", IIf(Val(strExchangeRate & "") = 0, 1, Val(strExchangeRate & "")), strUserId, Now)
                        If Not blnRequest Then PostNote(cn, strDocId, blnCN, strCompId, strLobId, strLocId, dtDocDate, strCust, strGLAccId, dblBase, dblCgst, dblSgst, dblIgst, dblTotal, strRemarks)
                        If dsGST IsNot Nothing AndAlso dsGST.Tables.Contains("DeliveryChallan") Then SaveChallanLines(cn, strDocId, dsGST.Tables("DeliveryChallan"))
                        WritePrintRows(cn, strDocId)
                        lstNos.Add(strUserNo)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return IIf(blnRequest, IIf(blnCN, "Credit", "Debit") & " Note Request No : ", IIf(blnCN, "Credit", "Debit") & " Note No : ") & String.Join(", ", lstNos) & " Saved Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The account lines of a note: the customer's line (credited by a credit note, debited by a
    ''' debit note) against the ledger account for the base and the GST accounts for the tax.
    ''' </summary>
    Friend Shared Sub PostNote(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String, ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, _
                               ByVal dtDocDate As Date, ByVal strCust As String, ByVal strGLAccId As String, ByVal dblBase As Double, ByVal dblCgst As Double, ByVal dblSgst As Double, _
                               ByVal dblIgst As Double, ByVal dblTotal As Double, ByVal strNarration As String)
        Dim intSeq As Integer = 0
        Dim lstLines As New List(Of Object()) From {New Object() {strCust, dblTotal, True}}
        Dim dblOther As Double = dblTotal - dblCgst - dblSgst - dblIgst
        lstLines.Add(New Object() {IIf(Trim(strGLAccId & "") = "", "GG00000013", strGLAccId), dblOther, False})
        If dblCgst <> 0 Then lstLines.Add(New Object() {"GG00000021", dblCgst, False})
        If dblSgst <> 0 Then lstLines.Add(New Object() {"GG00000022", dblSgst, False})
        If dblIgst <> 0 Then lstLines.Add(New Object() {"GG00000023", dblIgst, False})
        For Each objLine As Object() In lstLines
            intSeq += 1
            ' The customer's line is on the note's side (Cr for a credit note), the others opposite.
            Dim blnCredit As Boolean = IIf(CBool(objLine(2)), blnCN, Not blnCN)
            Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strDocId, intSeq, strCompId, strLocId, strLobId, objLine(0), dtDocDate.Date, IIf(blnCredit, 0, objLine(1)), IIf(blnCredit, objLine(1), 0), strNarration & "")
        Next
    End Sub

    ''' <summary>The ticked challan lines of a job-work service invoice (SndCNDNDetail).</summary>
    Private Shared Sub SaveChallanLines(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String, ByVal dtLines As DataTable)
        Dim intSeq As Integer = 0
        For Each drLine As DataRow In dtLines.Rows
            If UCase(drLine("chk") & "") <> "TRUE" Then Continue For
            intSeq += 1
            Db.Execute(cn, "INSERT INTO SndCNDNDetail (DOC_ID, SEQ_ID, INV_ID, PROD_ID, BATCH_ID, QTY, NEW_RATE, VALUE, NET_VALUE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strDocId, intSeq, drLine("DOC_ID") & "", drLine("PROD_ID") & "", drLine("BATCH_ID") & "", Val(drLine("OUT_QTY") & ""), Val(drLine("RATE") & ""), _
                Val(drLine("VALUE") & ""), Val(drLine("VALUE") & ""))
        Next
    End Sub

    ''' <summary>The rows the DOS print of the note reads (SndRptCNDNMiscellaneous), built from the saved note.</summary>
    Friend Shared Sub WritePrintRows(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String)
        Db.Execute(cn, "DELETE FROM SndRptCNDNMiscellaneous WHERE DOC_ID = ?", strDocId)
        Db.Execute(cn, "INSERT INTO SndRptCNDNMiscellaneous (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, " & _
            "PARTY_STATE, PARTY_TIN, DOC_TYPE, REF_NO, REF_DATE, SR_NO, PARTICULARS, GL_CODE, GL_NAME, AMOUNT, TAX_AMT, GROSS_AMT, TOTAL_TAX, NET_AMT, NARRATION) " & _
            "SELECT d.DOC_ID, d.USER_DOC_NO, d.DOC_DATE, d.COM_ID, d.LOC_ID, d.LOB_ID, a.ACC_CODE, a.ACC_NAME, a.ADD1, a.ADD2, a.CITY, a.STATE_ID, a.GSTNO, " & _
            "CASE WHEN d.DOC_TYPE IN ('CRNT', 'CNRQ') THEN 'CN' ELSE 'DN' END, c.REF_NO, c.REF_DATE, 1, " & _
            "IFNULL(r.REASON_NAME, IFNULL(t.REASON_NAME, '')) || CASE WHEN IFNULL(i.USER_DOC_NO, '') = '' THEN '' ELSE ' (Invoice ' || i.USER_DOC_NO || ')' END, " & _
            "c.GL_ACC_ID, g.ACC_NAME, c.BASE_AMOUNT, c.CGST_AMT + c.SGST_AMT + c.IGST_AMT, c.BASE_AMOUNT, c.CGST_AMT + c.SGST_AMT + c.IGST_AMT, c.DOC_VALUE, d.REMARKS " & _
            "FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = c.ACC_ID LEFT JOIN SndAccounts g ON g.ACC_ID = c.GL_ACC_ID " & _
            "LEFT JOIN SndHoReason r ON r.REASON_ID = c.MISC_REASON_ID LEFT JOIN SndHoReason t ON t.REASON_ID = c.REASON_ID LEFT JOIN SndDocument i ON i.DOC_ID = c.MAIN_ID " & _
            "WHERE d.DOC_ID = ?", strDocId)
    End Sub

    ''' <summary>
    ''' The notes (or requests) of the kind, reason type and number (table OpenCD). strCD is "C"/"D"
    ''' or the document type itself; strWhere the form's own " AND …" conditions on [SndDocument]
    ''' and [SndCNDN] (its dates, written dd-MM or MM/dd/yyyy, are compared as dates).
    ''' </summary>
    Public Function OpenCNDN(ByVal strCD As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strCDReasonType As String, _
                             ByVal blnRequest As Boolean, ByVal strDocNo As String, ByVal strAccId As String, ByVal strWhere As String) As DataSet
        Try
            Dim strType As String = strCD & ""
            If strType = "C" Then strType = IIf(blnRequest, "CNRQ", "CRNT")
            If strType = "D" Then strType = IIf(blnRequest, "DNRQ", "DBNT")
            Return Db.GetDataSet("OpenCD", OPEN_SQL & "WHERE SndDocument.DOC_TYPE = ? AND SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND IFNULL(SndDocument.LOB_ID, ?) = ? " & _
                "AND IFNULL(SndCNDN.REASON_ID, '') LIKE ? AND SndDocument.USER_DOC_NO LIKE ? AND IFNULL(SndCNDN.ACC_ID, '') LIKE ? " & SqlDates(strWhere) & _
                " ORDER BY SndDocument.DOC_DATE DESC, SndDocument.DOC_NO DESC", strType, strCompId, strLocId, strLobId, strLobId, _
                IIf(Trim(strCDReasonType & "") = "", "%", strCDReasonType), IIf(Trim(strDocNo & "") = "", "%", "%" & Trim(strDocNo) & "%"), IIf(Trim(strAccId & "") = "", "%", strAccId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Friend Const OPEN_SQL As String = "SELECT SndDocument.DOC_ID, SndDocument.USER_DOC_NO AS CustomerId, SndDocument.USER_DOC_NO, SndDocument.DOC_NO, SndDocument.DOC_TYPE, " & _
        "SndDocument.DOC_SUB_TYPE, SndDocument.DOC_DATE, SndCNDN.ACC_ID, SndAccounts.ACC_NAME, SndAccounts.ACC_CODE, IFNULL(SndAccounts.TAX_BASE, '') AS TAX_BASE, " & _
        "SndCNDN.MISC_REASON_ID, IFNULL(mr.REASON_NAME, IFNULL(rt.REASON_NAME, '')) AS MISC_REASON_NAME, SndCNDN.REASON_ID, IFNULL(rt.REASON_NAME, '') AS REASON_NAME, " & _
        "SndCNDN.GL_ACC_ID, IFNULL(SndCNDN.MAIN_ID, '') AS MAIN_ID, SndCNDN.REF_NO, SndCNDN.REF_DATE, SndCNDN.DOC_VALUE, SndCNDN.BASE_AMOUNT, SndCNDN.CGST, SndCNDN.SGST, " & _
        "SndCNDN.IGST, SndCNDN.CGST_AMT, SndCNDN.SGST_AMT, SndCNDN.IGST_AMT, IFNULL(SndCNDN.HSN_CODE, '') AS HSN_CODE, IFNULL(SndDocument.REMARKS, '') AS REMARKS, " & _
        "IFNULL(SndCNDN.APPROVAL_STATUS, '') AS APPROVAL_STATUS, IFNULL(SndCNDN.REQUEST_ID, '') AS REQUEST_ID, SndCNDN.STATUS " & _
        "FROM SndDocument JOIN SndCNDN ON SndCNDN.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts ON SndAccounts.ACC_ID = SndCNDN.ACC_ID " & _
        "LEFT JOIN SndHoReason mr ON mr.REASON_ID = SndCNDN.MISC_REASON_ID LEFT JOIN SndHoReason rt ON rt.REASON_ID = SndCNDN.REASON_ID "

    ''' <summary>
    ''' The forms' date conditions made to work on the stored text dates: the date column is
    ''' compared by its day, and 'MM/dd/yyyy' literals or bare yyyy-MM-dd values become 'yyyy-MM-dd'.
    ''' </summary>
    Friend Shared Function SqlDates(ByVal strWhere As String) As String
        Dim strSql As String = strWhere & ""
        If strSql = "" Then Return ""
        strSql = Regex.Replace(strSql, "\[?SndDocument\]?\.\[?DOC_DATE\]?", "DATE(SndDocument.DOC_DATE)", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "\[?SndCndn\]?\.\[?REF_DATE\]?", "DATE(SndCNDN.REF_DATE)", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "'(\d{1,2})/(\d{1,2})/(\d{4})'", Function(m As Match) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & "'")
        strSql = Regex.Replace(strSql, "(=\s*)(\d{4}-\d{2}-\d{2})(?!')", "$1'$2'")
        Return strSql
    End Function

End Class

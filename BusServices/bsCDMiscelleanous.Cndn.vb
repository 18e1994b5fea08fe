Imports System.Text.RegularExpressions

''' <summary>
''' Credit and debit notes of every note form (FrmCNDN, FrmCRDE, claim settlement, the price
''' difference forms): a note is a SndDocument row (CRNT/DBNT, a request CNRQ/DNRQ) with its SndCNDN
''' row, its lines in SndCNDNDetail, its elements in SndDocElement/SndDocTax, account lines in
''' SndTransact (notes only) and, for the DOS print, rows in SndRptCNDNMiscellaneous. What FrmCRDE
''' alone calls (invoice lines, pending requests, a note's lines) is in bsCDMiscelleanous.Crde.vb.
''' </summary>
Partial Public Class bsCDMiscelleanous

    Public Property DocType As String
    Public Property SubDocType As String
    Public Property CDDocType As String
    Public Property Status As String
    ''' <summary>The DOC_IDs of the notes the last InsertCNDN/InsertCNDNRequest saved, comma-separated, for the forms' DOS print.</summary>
    Public Property DocIds As String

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

    ''' <summary>"" when the picker's date may be used: not after the login date and not before the year's period.</summary>
    Public Function validateDate(ByVal dtpDate As Object, ByVal strCompId As String, ByVal strYear As String, ByVal objLoginDate As Object) As String
        Try
            Dim dtValue As Date = CDate(dtpDate.Value).Date
            Dim dtLogin As Date = ToDate(objLoginDate).Date
            If dtValue > dtLogin Then Return "Date cannot be greater than Login Date (" & dtLogin.ToString("dd/MM/yyyy") & ")."
            Dim objFrom As Object = Db.Scalar("SELECT MIN(FROM_DATE) FROM SndHoAccPeriod WHERE COM_ID = ?", strCompId)
            If objFrom IsNot Nothing AndAlso Not IsDBNull(objFrom) AndAlso dtValue < ToDate(objFrom).AddYears(-1) Then
                Return "Date cannot be less than " & ToDate(objFrom).AddYears(-1).ToString("dd/MM/yyyy") & "."
            End If
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>A date from a Date, or from text in dd/MM/yyyy (01/01/1899 and empty mean none: Date.MinValue).</summary>
    Friend Shared Function ToDate(ByVal obj As Object) As Date
        If obj Is Nothing OrElse IsDBNull(obj) Then Return Date.MinValue
        If TypeOf obj Is Date Then Return CDate(obj)
        Dim str As String = CStr(obj).Trim
        If str = "" Then Return Date.MinValue
        Return bsBilling.LoginDate(str)
    End Function

    Friend Shared Function NoDate(ByVal dt As Date) As Boolean
        Return dt.Year <= 1900
    End Function

    Friend Shared Function Wild(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return "%"
        Dim strValue As String = CStr(objValue).Trim
        Return If(strValue = "", "%", strValue)
    End Function

    Friend Shared Function Num(ByVal dr As DataRow, ByVal strCol As String) As Double
        If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return 0
        Return Val(CStr(dr(strCol)).Replace(",", ""))
    End Function

    Friend Shared Function Txt(ByVal dr As DataRow, ByVal strCol As String) As String
        If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return ""
        Return CStr(dr(strCol)).Trim
    End Function

    ''' <summary>
    ''' Saves credit/debit notes (see SaveNotes); returns "… Saved Successfully." with their numbers.
    ''' FrmCNDN passes the invoice/challan it names as strMainId and its GST split (tables GSTDtls,
    ''' DeliveryChallan) as dsLines; FrmCRDE passes its invoice lines (its grid's table) and one
    ''' CustomerDetails a customer.
    ''' </summary>
    Public Function InsertCNDN(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strSubDocType As String, _
                               ByVal strCDDocType As String, ByVal strYear As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, ByVal strReasonType As String, _
                               ByVal strMiscReason As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, ByVal objRefDate As Object, ByVal strGlAcc As String, _
                               ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strAccId As String, _
                               Optional ByVal objDetails As Object = Nothing, Optional ByVal dsLines As DataSet = Nothing, Optional ByVal objDiscReason As Object = Nothing) As String
        Return SaveNotes(False, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, objDocDate, strRemarks, strUserId, strReasonType, strMiscReason, strAmount, _
                         strMainId, strRefNo, objRefDate, strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, objDetails, dsLines, objDiscReason)
    End Function

    ''' <summary>Saves requests of notes, sent for HO approval (APPROVAL_STATUS N, no account lines, no ACC_ID on the SndDocument row).</summary>
    Public Function InsertCNDNRequest(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strSubDocType As String, _
                               ByVal strCDDocType As String, ByVal strYear As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, ByVal strReasonType As String, _
                               ByVal strMiscReason As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, ByVal objRefDate As Object, ByVal strGlAcc As String, _
                               ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strAccId As String, _
                               Optional ByVal objDetails As Object = Nothing, Optional ByVal dsLines As DataSet = Nothing, Optional ByVal objDiscReason As Object = Nothing) As String
        Return SaveNotes(True, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, objDocDate, strRemarks, strUserId, strReasonType, strMiscReason, strAmount, _
                         strMainId, strRefNo, objRefDate, strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, objDetails, dsLines, objDiscReason)
    End Function

    ''' <summary>
    ''' One note a customer of objDetails (CustomerDetails: its DocValue, invoice and GST amounts), or
    ''' one for strAccId (the total of the lines' DocValue, else strAmount), in one transaction. The
    ''' GST split of a single note comes from table GSTDtls of dsLines (AMOUNT the base, CGSTAMT …,
    ''' HSNCODE); the ticked lines of table DeliveryChallan are its challan lines; another table of
    ''' dsLines holds invoice lines (one SndCNDNDetail row each, those of the note's customer).
    ''' </summary>
    Private Function SaveNotes(ByVal blnRequest As Boolean, ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                               ByVal strSubDocType As String, ByVal strCDDocType As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, _
                               ByVal strReasonType As String, ByVal strMiscReason As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, _
                               ByVal objRefDate As Object, ByVal strGlAcc As String, ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, _
                               ByVal strAccId As String, ByVal objDetails As Object, ByVal dsLines As DataSet, ByVal objDiscReason As Object) As String
        Try
            Dim dtDoc As Date = ToDate(objDocDate)
            If NoDate(dtDoc) Then dtDoc = Today
            Dim dtRef As Date = ToDate(objRefDate)
            Dim objRef As Object = If(NoDate(dtRef), CObj(DBNull.Value), CObj(dtRef.Date))
            If String.IsNullOrEmpty(strDocType) Then strDocType = setbsProperties(blnCN, blnRequest).DocType
            If String.IsNullOrEmpty(strSubDocType) Then strSubDocType = setbsProperties(blnCN, blnRequest).SubDocType
            If String.IsNullOrEmpty(strCDDocType) Then strCDDocType = If(blnCN, "C", "D")
            Dim objDisc As Object = DBNull.Value
            If objDiscReason IsNot Nothing AndAlso Not IsDBNull(objDiscReason) AndAlso CStr(objDiscReason) <> "" Then objDisc = CStr(objDiscReason)
            Dim strGl As String = If(Trim(strGlAcc & "") = "", GL_CNDN, strGlAcc)
            strAccId = Trim(strAccId & "")

            ' The tables of dsLines: the GST split, the challan lines, the invoice lines.
            Dim drGST As DataRow = Nothing, dtChallan As DataTable = Nothing, dtLines As DataTable = Nothing
            If dsLines IsNot Nothing Then
                For Each dt As DataTable In dsLines.Tables
                    If dt.TableName = "GSTDtls" Then
                        If dt.Rows.Count > 0 Then drGST = dt.Rows(0)
                    ElseIf dt.TableName = "DeliveryChallan" Then
                        dtChallan = dt
                    ElseIf dtLines Is Nothing Then
                        dtLines = dt
                    End If
                Next
            End If

            ' One note a customer: from the details the form worked out, else one for the account given.
            Dim lstNotes As New List(Of WSCDMiscelleanous.CustomerDetails)
            If TypeOf objDetails Is WSCDMiscelleanous.CustomerDetails() Then
                For Each obj As WSCDMiscelleanous.CustomerDetails In CType(objDetails, WSCDMiscelleanous.CustomerDetails())
                    If obj IsNot Nothing AndAlso Not String.IsNullOrEmpty(obj.CustNo) Then lstNotes.Add(obj)
                Next
            End If
            If lstNotes.Count = 0 Then
                If strAccId = "" OrElse strAccId = "%" Then Throw New ApplicationException("Select Customer")
                Dim obj As New WSCDMiscelleanous.CustomerDetails
                obj.CustNo = strAccId
                obj.InvoiceId = strMainId
                If dtLines IsNot Nothing Then
                    For Each dr As DataRow In dtLines.Rows
                        obj.DocValue += Num(dr, "DocValue")
                    Next
                End If
                If obj.DocValue = 0 Then obj.DocValue = Val(strAmount & "")
                If obj.DocValue <= 0 Then Throw New ApplicationException("Amount must be greater than zero")
                lstNotes.Add(obj)
            End If

            Dim lstNos As New List(Of String), lstIds As New List(Of String)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each objNote As WSCDMiscelleanous.CustomerDetails In lstNotes
                        Dim dblTotal As Double = Math.Round(Math.Abs(objNote.DocValue), 2)
                        If dblTotal = 0 Then Continue For
                        ' The GST split: the form's GSTDtls for a single note, else the customer's amounts.
                        Dim dblCgst As Double = objNote.CGSTAMT, dblSgst As Double = objNote.SGSTAMT, dblIgst As Double = objNote.IGSTAMT
                        Dim dblCgstPc As Double = 0, dblSgstPc As Double = 0, dblIgstPc As Double = 0, dblRound As Double = 0
                        Dim strHsn As String = "", strTaxBase As String = ""
                        Dim dblBase As Double = dblTotal - dblCgst - dblSgst - dblIgst
                        If drGST IsNot Nothing AndAlso lstNotes.Count = 1 Then
                            dblCgst = Num(drGST, "CGSTAMT") : dblSgst = Num(drGST, "SGSTAMT") : dblIgst = Num(drGST, "IGSTAMT")
                            dblCgstPc = Num(drGST, "CGST") : dblSgstPc = Num(drGST, "SGST") : dblIgstPc = Num(drGST, "IGST")
                            dblRound = Num(drGST, "RNDOFF")
                            dblBase = If(Num(drGST, "AMOUNT") > 0, Num(drGST, "AMOUNT"), dblTotal - dblCgst - dblSgst - dblIgst)
                            strHsn = Txt(drGST, "HSNCODE") : strTaxBase = Txt(drGST, "TAX_BASE")
                        End If
                        Dim strDocNo As String = ""
                        ' A request is no ledger entry: its customer is kept in SndCNDN only.
                        Dim strDocId As String = bsBilling.NewDocument(cn, strCompId, strLocId, strLobId, strDocType, strSubDocType, dtDoc.Date, _
                            If(blnRequest, Nothing, objNote.CustNo), dblTotal, "", strRemarks & "", strUserId, strDocNo)
                        Db.Execute(cn, "UPDATE SndDocument SET DR_CR = ?, DUE_DATE = ?, ORDER_REF_NO = ?, ORDER_REF_DATE = ?, STATUS = ? WHERE DOC_ID = ?", _
                                   If(blnCN, "C", "D"), dtDoc.Date, strRefNo & "", objRef, If(blnRequest, "N", "A"), strDocId)
                        Db.Execute(cn, "INSERT INTO SndCNDN (DOC_ID, COM_ID, LOB_ID, LOC_ID, ACC_ID, CD_TYPE, REASON_ID, MISC_REASON_ID, DISC_REASON_ID, GL_ACC_ID, MAIN_ID, " & _
                            "AMOUNT, REF_NO, REF_DATE, TAX_BASE, BASE_AMOUNT, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, RNDOFF, HSN_CODE, DOC_VALUE, REMARKS, STATUS, " & _
                            "APPROVAL_STATUS, CURRENCY, EXCHANGE_RATE, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, strCompId, strLobId, strLocId, objNote.CustNo, strCDDocType, strReasonType & "", strMiscReason & "", objDisc, strGl, objNote.InvoiceId & "", _
                            Val(strAmount & ""), strRefNo & "", objRef, strTaxBase, dblBase, dblCgstPc, dblSgstPc, dblIgstPc, dblCgst, dblSgst, dblIgst, dblRound, strHsn, dblTotal, _
                            strRemarks & "", strStatus & "", If(blnRequest, "N", "Y"), strCurrency & "", If(Val(strExchangeRate & "") = 0, 1, Val(strExchangeRate & "")), strUserId, Now)
                        ' An interest note is one an invoice (FrmCRDE's calculateDocOld): it keeps that invoice's lines.
                        SaveLines(cn, strDocId, objNote.CustNo, dtLines, If(strReasonType = "D000004", objNote.InvoiceId & "", ""))
                        If dtChallan IsNot Nothing Then SaveChallanLines(cn, strDocId, dtChallan)
                        SaveElements(cn, strDocId, objNote)
                        If Not blnRequest Then
                            PostNote(cn, strDocId, blnCN, strCompId, strLobId, strLocId, dtDoc, objNote.CustNo, strGl, dblBase, dblCgst, dblSgst, dblIgst, dblTotal, strRemarks, objNote.InvoiceId)
                        End If
                        WritePrintRows(cn, strDocId)
                        lstNos.Add(strLocId & "/" & strDocNo)
                        lstIds.Add(strDocId)
                    Next
                    If lstNos.Count = 0 Then Throw New ApplicationException("Amount must be greater than zero")
                    tx.Commit()
                End Using
            End Using
            DocIds = String.Join(",", lstIds.ToArray())
            Dim strWhat As String = If(blnRequest, If(blnCN, "Credit Note Request", "Debit Note Request"), If(blnCN, "Credit Note", "Debit Note"))
            Return strWhat & " No(s). " & String.Join(", ", lstNos.ToArray()) & " Saved Successfully."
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
                               ByVal dblIgst As Double, ByVal dblTotal As Double, ByVal strNarration As String, Optional ByVal strInvNo As String = "")
        Dim intSeq As Integer = 0
        Dim lstLines As New List(Of Object()) From {New Object() {strCust, dblTotal, True}}
        Dim dblOther As Double = dblTotal - dblCgst - dblSgst - dblIgst
        If dblOther <> 0 Then lstLines.Add(New Object() {IIf(Trim(strGLAccId & "") = "", "GG00000013", strGLAccId), dblOther, False})
        If dblCgst <> 0 Then lstLines.Add(New Object() {"GG00000021", dblCgst, False})
        If dblSgst <> 0 Then lstLines.Add(New Object() {"GG00000022", dblSgst, False})
        If dblIgst <> 0 Then lstLines.Add(New Object() {"GG00000023", dblIgst, False})
        For Each objLine As Object() In lstLines
            intSeq += 1
            ' The customer's line is on the note's side (Cr for a credit note), the others opposite.
            Dim blnCredit As Boolean = IIf(CBool(objLine(2)), blnCN, Not blnCN)
            ' The customer's line is the one matched against invoices (ARAP Y).
            Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION, INV_NO, ARAP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strDocId, intSeq, strCompId, strLocId, strLobId, objLine(0), dtDocDate.Date, IIf(blnCredit, 0, objLine(1)), IIf(blnCredit, objLine(1), 0), strNarration & "", _
                strInvNo & "", IIf(CBool(objLine(2)), "Y", "N"))
        Next
    End Sub

    ''' <summary>
    ''' The note posted for an approved request (FrmOrderApproval, the last level of FrmApproval): the
    ''' request's SndCNDN row and lines copied to the note (REQUEST_ID the request), and its account
    ''' lines. Nothing for a request kept without a SndCNDN row.
    ''' </summary>
    Friend Shared Sub PostApprovedRequest(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strRequestId As String, ByVal strNoteId As String, ByVal strUserId As String, ByVal dtNote As Date)
        Dim dtReq As DataTable = bsOrderApproval.Query(cn, "SELECT C.*, D.DOC_TYPE AS REQ_TYPE, D.REMARKS AS REQ_REMARKS FROM SndCNDN C JOIN SndDocument D ON D.DOC_ID = C.DOC_ID WHERE C.DOC_ID = ?", strRequestId)
        If dtReq.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dtReq.Rows(0)
        Dim strCols As String = "COM_ID, LOB_ID, LOC_ID, ACC_ID, CD_TYPE, REASON_ID, MISC_REASON_ID, DISC_REASON_ID, GL_ACC_ID, MAIN_ID, AMOUNT, REF_NO, REF_DATE, TAX_BASE, " & _
            "BASE_AMOUNT, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, RNDOFF, HSN_CODE, DOC_VALUE, REMARKS, STATUS, CURRENCY, EXCHANGE_RATE"
        Db.Execute(cn, "INSERT INTO SndCNDN (DOC_ID, " & strCols & ", APPROVAL_STATUS, APPROVED_BY, APPROVED_DATE, REQUEST_ID, CREATED_BY, CREATED_DATE) " & _
            "SELECT ?, " & strCols & ", 'Y', ?, ?, DOC_ID, ?, ? FROM SndCNDN WHERE DOC_ID = ?", strNoteId, strUserId, Now, strUserId, Now, strRequestId)
        Dim strLineCols As String = "SEQ_ID, INV_ID, INV_NO, INV_DATE, PROD_ID, BATCH_ID, QTY, FREE_QTY, PRICE, PRICE_DIFF, INV_RATE, NEW_RATE, RATE_DIFF, VALUE, STAX, STAX_DIFF, " & _
            "TAX_PER, TAX_AMT, DISC_RATE, DISC_RATE_DIFF, DISC_PRICE, OCTROI, MRP, PTS, CGST, SGST, IGST, CGST_AMT, SGST_AMT, IGST_AMT, DOC_VALUE, NET_VALUE, UED, SP_PRICE, " & _
            "STCK_MARGIN, OLD_PTD, NEW_PTD, OVERDUE_DAYS, INTEREST_RATE, OVERDUE_AMT, RECEIPT_ID, RECEIPT_DATE, RECEIPT_AMT, INV_AMT, CHQ_NO, CHQ_DD, INV_DUE_DATE, DOCTOR_ID, SP_DOC_ID, REMARKS"
        Db.Execute(cn, "INSERT INTO SndCNDNDetail (DOC_ID, " & strLineCols & ") SELECT ?, " & strLineCols & " FROM SndCNDNDetail WHERE DOC_ID = ?", strNoteId, strRequestId)
        Db.Execute(cn, "UPDATE SndDocument SET DR_CR = ?, STATUS = 'A' WHERE DOC_ID = ?", If(CStr(dr("REQ_TYPE")) = "CNRQ", "C", "D"), strNoteId)
        Dim dblCgst As Double = Num(dr, "CGST_AMT"), dblSgst As Double = Num(dr, "SGST_AMT"), dblIgst As Double = Num(dr, "IGST_AMT"), dblTotal As Double = Num(dr, "DOC_VALUE")
        PostNote(cn, strNoteId, CStr(dr("REQ_TYPE")) = "CNRQ", Txt(dr, "COM_ID"), Txt(dr, "LOB_ID"), Txt(dr, "LOC_ID"), dtNote, Txt(dr, "ACC_ID"), Txt(dr, "GL_ACC_ID"), _
                 dblTotal - dblCgst - dblSgst - dblIgst, dblCgst, dblSgst, dblIgst, dblTotal, Txt(dr, "REQ_REMARKS"), Txt(dr, "MAIN_ID"))
        WritePrintRows(cn, strNoteId)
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

    ''' <summary>The rows the DOS print of the note reads (SndRptCNDNMiscellaneous), built from the saved note: one a line
    ''' of the note (SndCNDNDetail: product, batch and invoice, its value), or one for the note when it has no lines.</summary>
    Friend Shared Sub WritePrintRows(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String)
        Db.Execute(cn, "DELETE FROM SndRptCNDNMiscellaneous WHERE DOC_ID = ?", strDocId)
        Db.Execute(cn, "INSERT INTO SndRptCNDNMiscellaneous (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, " & _
            "PARTY_STATE, PARTY_TIN, DOC_TYPE, REF_NO, REF_DATE, SR_NO, PARTICULARS, GL_CODE, GL_NAME, AMOUNT, TAX_AMT, GROSS_AMT, TOTAL_TAX, NET_AMT, NARRATION) " & _
            "SELECT d.DOC_ID, d.USER_DOC_NO, d.DOC_DATE, d.COM_ID, d.LOC_ID, d.LOB_ID, a.ACC_CODE, a.ACC_NAME, a.ADD1, a.ADD2, a.CITY, a.STATE_ID, a.GSTNO, " & _
            "CASE WHEN d.DOC_TYPE IN ('CRNT', 'CNRQ') THEN 'CN' ELSE 'DN' END, c.REF_NO, c.REF_DATE, IFNULL(x.SEQ_ID, 1), " & _
            "CASE WHEN x.DOC_ID IS NULL THEN IFNULL(r.REASON_NAME, IFNULL(t.REASON_NAME, '')) || CASE WHEN IFNULL(i.USER_DOC_NO, '') = '' THEN '' ELSE ' (Invoice ' || i.USER_DOC_NO || ')' END " & _
            "ELSE LTRIM(IFNULL((SELECT PROD_NAME FROM SndHoProduct WHERE PROD_ID = x.PROD_ID LIMIT 1) || ' ' || x.BATCH_ID, IFNULL(t.REASON_NAME, '')) || " & _
            "IFNULL(' (Invoice ' || (SELECT USER_DOC_NO FROM SndDocument WHERE DOC_ID = x.INV_ID) || ')', '')) END, c.GL_ACC_ID, g.ACC_NAME, " & _
            "CASE WHEN x.DOC_ID IS NULL THEN c.BASE_AMOUNT ELSE IFNULL(NULLIF(x.DOC_VALUE, 0), IFNULL(NULLIF(x.NET_VALUE, 0), x.VALUE)) END, " & _
            "CASE WHEN x.DOC_ID IS NULL THEN c.CGST_AMT + c.SGST_AMT + c.IGST_AMT ELSE x.CGST_AMT + x.SGST_AMT + x.IGST_AMT END, c.BASE_AMOUNT, c.CGST_AMT + c.SGST_AMT + c.IGST_AMT, c.DOC_VALUE, d.REMARKS " & _
            "FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = c.ACC_ID LEFT JOIN SndAccounts g ON g.ACC_ID = c.GL_ACC_ID " & _
            "LEFT JOIN SndHoReason r ON r.REASON_ID = c.MISC_REASON_ID LEFT JOIN SndHoReason t ON t.REASON_ID = c.REASON_ID LEFT JOIN SndDocument i ON i.DOC_ID = c.MAIN_ID " & _
            "LEFT JOIN SndCNDNDetail x ON x.DOC_ID = d.DOC_ID WHERE d.DOC_ID = ?", strDocId)
    End Sub

    ''' <summary>
    ''' The notes (or requests) of a kind and reason type, table OpenCD, one row a note. strCD is "C"
    ''' credit, "D" debit (a request of either with blnRequest), a document type itself (CRNT …), or
    ''' RGAN: the credit notes of sales returns, with their RGA. strWhere is the form's own " AND …"
    ''' text over [SndDocument] and [SndCNDN]; its dates (MM/dd/yyyy or yyyy-MM-dd) compare by day.
    ''' </summary>
    Public Function OpenCNDN(ByVal strCD As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strCDReasonType As String, _
                             ByVal blnRequest As Boolean, ByVal strDocNo As String, ByVal strAccId As String, ByVal strWhere As String) As DataSet
        Try
            If strCD = "RGAN" Then
                ' Credit notes of sales returns: the RGA marks the note it was converted into.
                Return Db.GetDataSet("OpenCD", "SELECT SndDocument.DOC_ID, SndDocument.USER_DOC_NO AS CustomerId, SndDocument.USER_DOC_NO, SndDocument.DOC_NO, " & _
                    "SndDocument.DOC_TYPE, SndDocument.DOC_SUB_TYPE, SndDocument.DOC_DATE, SndDocument.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, IFNULL(A.ACC_CODE, '') AS ACC_CODE, " & _
                    "IFNULL(A.TAX_BASE, '') AS TAX_BASE, SndCNDN.USER_DOC_NO AS RGANo, SndCNDN.DOC_DATE AS RGADATE, SndCNDN.REF_NO AS RgaRefNo, SndCNDN.REF_DATE AS RgaRefDate, " & _
                    "SndCNDN.REF_NO, SndCNDN.REF_DATE, IFNULL(SndDocument.REMARKS, '') AS REMARKS, IFNULL(SndDocument.DOC_AMT, 0) AS DOC_VALUE, " & _
                    "IFNULL(SndDocument.DOC_AMT, 0) AS DBNOTEVALUE, 0 AS Price, 0 AS STAX_rate, 0 AS Disc_Rate, '' AS PROD_NAME, '' AS REASON_NAME, " & _
                    "'C000004' AS REASON_ID, 'Y' AS APPROVAL_STATUS FROM SndDocument INNER JOIN (SELECT DOC_ID, CN_DOC_ID, USER_DOC_NO, DOC_DATE, REF_NO, REF_DATE, ACC_ID FROM SndRGA) AS SndCNDN " & _
                    "ON SndCNDN.CN_DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = SndDocument.ACC_ID " & _
                    "WHERE SndDocument.DOC_TYPE = 'CRNT' AND SndDocument.LOC_ID = ? AND SndDocument.COM_ID = ? AND IFNULL(SndDocument.LOB_ID, ?) = ? " & _
                    "AND SndDocument.USER_DOC_NO LIKE ? AND IFNULL(SndDocument.ACC_ID, '') LIKE ? " & SqlDates(strWhere) & " ORDER BY SndDocument.DOC_NO", _
                    strLocId, strCompId, strLobId, strLobId, Wild(strDocNo), Wild(strAccId))
            End If
            Dim strType As String = strCD & ""
            If strType = "C" OrElse strType = "D" Then strType = setbsProperties(strType = "C", blnRequest).DocType
            Return Db.GetDataSet("OpenCD", OPEN_SQL & "WHERE SndDocument.DOC_TYPE = ? AND SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND IFNULL(SndDocument.LOB_ID, ?) = ? " & _
                "AND IFNULL(SndCNDN.REASON_ID, '') LIKE ? AND SndDocument.USER_DOC_NO LIKE ? AND IFNULL(SndCNDN.ACC_ID, '') LIKE ? " & SqlDates(strWhere) & _
                " ORDER BY SndDocument.DOC_DATE DESC, SndDocument.DOC_NO DESC", strType, strCompId, strLocId, strLobId, strLobId, _
                Wild(strCDReasonType), IIf(Trim(strDocNo & "") = "" OrElse Trim(strDocNo) = "%", "%", "%" & Trim(strDocNo) & "%"), Wild(strAccId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The columns every note form reads of a found note (FrmCNDN: MISC_REASON_NAME, GST split …; FrmCRDE: Price, Disc_Rate, REASON_NAME the scheme discount's reason …).</summary>
    Friend Const OPEN_SQL As String = "SELECT SndDocument.DOC_ID, SndDocument.USER_DOC_NO AS CustomerId, SndDocument.USER_DOC_NO, SndDocument.DOC_NO, SndDocument.DOC_TYPE, " & _
        "SndDocument.DOC_SUB_TYPE, SndDocument.DOC_DATE, SndCNDN.ACC_ID, IFNULL(SndAccounts.ACC_NAME, '') AS ACC_NAME, IFNULL(SndAccounts.ACC_CODE, '') AS ACC_CODE, " & _
        "IFNULL(SndAccounts.TAX_BASE, '') AS TAX_BASE, SndCNDN.MISC_REASON_ID, IFNULL(mr.REASON_NAME, IFNULL(rt.REASON_NAME, '')) AS MISC_REASON_NAME, SndCNDN.REASON_ID, " & _
        "IFNULL(dr.REASON_NAME, '') AS REASON_NAME, SndCNDN.DISC_REASON_ID, SndCNDN.GL_ACC_ID, IFNULL(SndCNDN.MAIN_ID, '') AS MAIN_ID, SndCNDN.REF_NO, SndCNDN.REF_DATE, " & _
        "IFNULL(SndCNDN.DOC_VALUE, SndDocument.DOC_AMT) AS DOC_VALUE, IFNULL(SndCNDN.DOC_VALUE, SndDocument.DOC_AMT) AS DBNOTEVALUE, SndCNDN.BASE_AMOUNT, SndCNDN.CGST, " & _
        "SndCNDN.SGST, SndCNDN.IGST, SndCNDN.CGST_AMT, SndCNDN.SGST_AMT, SndCNDN.IGST_AMT, IFNULL(SndCNDN.HSN_CODE, '') AS HSN_CODE, " & _
        "IFNULL(NULLIF(SndCNDN.REMARKS, ''), IFNULL(SndDocument.REMARKS, '')) AS REMARKS, IFNULL(SndCNDN.APPROVAL_STATUS, 'Y') AS APPROVAL_STATUS, " & _
        "IFNULL(SndCNDN.REQUEST_ID, '') AS REQUEST_ID, SndCNDN.STATUS, '' AS RGANo, '' AS RGADATE, '' AS RgaRefNo, NULL AS RgaRefDate, " & _
        "IFNULL(SndCNDN.AMOUNT, 0) AS Price, IFNULL(SndCNDN.AMOUNT, 0) AS STAX_rate, IFNULL(SndCNDN.AMOUNT, 0) AS Disc_Rate, " & _
        "IFNULL((SELECT GROUP_CONCAT(DISTINCT P.PROD_NAME) FROM SndCNDNDetail X LEFT JOIN SndHoProduct P ON P.PROD_ID = X.PROD_ID WHERE X.DOC_ID = SndDocument.DOC_ID), '') AS PROD_NAME " & _
        "FROM SndDocument JOIN SndCNDN ON SndCNDN.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts ON SndAccounts.ACC_ID = SndCNDN.ACC_ID " & _
        "LEFT JOIN SndHoReason mr ON mr.REASON_ID = SndCNDN.MISC_REASON_ID LEFT JOIN SndHoReason rt ON rt.REASON_ID = SndCNDN.REASON_ID " & _
        "LEFT JOIN SndHoReason dr ON dr.REASON_ID = SndCNDN.DISC_REASON_ID "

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

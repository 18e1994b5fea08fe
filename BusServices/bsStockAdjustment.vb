''' <summary>
''' Stock adjustments (FrmSam): shortage, excess, sample, breakage, expiry, batch transfer, stand-alone FRC
''' and sales return to free replacement. Documents live in SndSamHeader / SndSamDetail; a document moves
''' SndBatch.QTY and writes one SndStockLedger row a batch it touches. An entry (approval request) moves
''' no stock until its approval turns it into a document.
''' </summary>
Partial Public Class bsStockAdjustment

    ''' <summary>Whether a document of this type adds stock (excess) rather than taking it out.</summary>
    Public Shared Function IsIncrease(ByVal strDocType As String) As Boolean
        Return strDocType = "SAMX"
    End Function

    ''' <summary>
    ''' The products (PROD_Name, PROD_CODE, PROD_ID, BATCH_ITEM): strProdId a code or "%", strProdIdentity
    ''' the product identity (F finished goods …), strIsActive and strBatchItem Y/N or "%". strLocId and
    ''' strOther are kept for the callers (the product master is the company's).
    ''' </summary>
    Public Function Open_Data(ByVal strProdId As String, ByVal strLocId As String, ByVal strProdIdentity As String, ByVal strIsActive As String, ByVal strBatchItem As String, ByVal strLobId As String, ByVal strComId As String, ByVal strOther As String) As DataSet
        Try
            Return Db.GetDataSet("PRODUCT", "SELECT PROD_NAME AS PROD_Name, PROD_CODE, PROD_ID, IFNULL(BATCH_ITEM, 'Y') AS BATCH_ITEM FROM SndHoProduct " & _
                "WHERE PROD_ID LIKE ? AND IFNULL(PROD_IDENTITY, 'F') LIKE ? AND IFNULL(ISACTIVE, 'Y') LIKE ? AND IFNULL(BATCH_ITEM, 'Y') LIKE ? " & _
                "AND IFNULL(LOB_ID, ?) LIKE ? AND IFNULL(COM_ID, ?) LIKE ? ORDER BY PROD_NAME", _
                Wild(strProdId), Wild(strProdIdentity), Wild(strIsActive), Wild(strBatchItem), strLobId, Wild(strLobId), strComId, Wild(strComId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The batches of a product at a location (BATCH_ID, QTY, MFG_DATE, EXP_DATE) as table BATCH. Only
    ''' batches with stock unless blnAll; with blnExpiredOnly those whose expiry date is on or before dtmDate.
    ''' </summary>
    Public Function GetBatches(ByVal strComId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal blnAll As Boolean, ByVal blnExpiredOnly As Boolean, ByVal dtmDate As Date) As DataSet
        Try
            Dim strSql As String = "SELECT BATCH_ID, IFNULL(QTY, 0) AS QTY, MFG_DATE, EXP_DATE FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND IFNULL(COM_ID, ?) = ?"
            If Not blnAll Then strSql &= " AND IFNULL(QTY, 0) > 0"
            If blnExpiredOnly Then strSql &= " AND EXP_DATE IS NOT NULL AND EXP_DATE <= ?"
            strSql &= " ORDER BY EXP_DATE, BATCH_ID"
            If blnExpiredOnly Then
                Return Db.GetDataSet("BATCH", strSql, strLocId, strProdId, strComId, strComId, dtmDate.Date.AddDays(1).AddSeconds(-1))
            End If
            Return Db.GetDataSet("BATCH", strSql, strLocId, strProdId, strComId, strComId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The reasons of one source (A write off/back, B batch transfer) as table REASON.</summary>
    Public Function GetReasons(ByVal strSourceId As String) As DataSet
        Try
            Return Db.GetDataSet("REASON", "SELECT REASON_ID, REASON_NAME FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_ID", strSourceId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saved documents (strIsEntry "N") or entries ("Y") of one type, newest first, as table SAM; strStatus
    ''' filters the status ("%" for all: P pending approval, A approved / posted).
    ''' </summary>
    Public Function FindDocuments(ByVal strComId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strIsEntry As String, ByVal strStatus As String) As DataSet
        Try
            Return Db.GetDataSet("SAM", "SELECT h.DOC_ID, h.DOC_NO, strftime('%d/%m/%Y', h.DOC_DATE) AS DOC_DATE, IFNULL(r.REASON_NAME, '') AS REASON_NAME, " & _
                "IFNULL(a.ACC_NAME, '') AS ACC_NAME, h.TOTAL_QTY, CASE h.STATUS WHEN 'P' THEN 'Pending Approval' WHEN 'A' THEN 'Approved' ELSE h.STATUS END AS STATUS, " & _
                "IFNULL(h.REMARKS, '') AS REMARKS FROM SndSamHeader h LEFT JOIN SndHoReason r ON r.REASON_ID = h.REASON_ID " & _
                "LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID WHERE h.COM_ID = ? AND h.LOB_ID = ? AND h.LOC_ID = ? AND h.DOC_TYPE = ? " & _
                "AND h.IS_ENTRY = ? AND h.STATUS LIKE ? ORDER BY h.DOC_NO DESC", strComId, strLobId, strLocId, strDocType, strIsEntry, Wild(strStatus))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>One document or entry: tables HEADER (one row) and DETAIL (its lines with product names).</summary>
    Public Function GetDocument(ByVal strDocId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("HEADER", "SELECT h.*, IFNULL(a.ACC_NAME, '') AS ACC_NAME FROM SndSamHeader h LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID WHERE h.DOC_ID = ?", strDocId)
            Db.Fill(ds, "DETAIL", "SELECT d.SR_NO, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.BATCH_ID, IFNULL(d.TO_BATCH_ID, '') AS TO_BATCH_ID, d.QTY, d.AVL_QTY " & _
                "FROM SndSamDetail d LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.DOC_ID = ? ORDER BY d.SR_NO", strDocId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves a stock adjustment from dsSam (table HEADER: DOC_TYPE, SAM_TYPE, DOC_DATE, REASON_ID, ACC_ID,
    ''' REF_NO, REF_DATE, REMARKS; table DETAIL: PROD_ID, BATCH_ID, TO_BATCH_ID, QTY). blnEntry saves an
    ''' approval entry (no stock moves); otherwise a document that moves the stock, made from the approved
    ''' entry strEntryId when one is given. Returns the new DOC_ID. Every line's stock is checked again
    ''' inside the transaction: a line that would take a batch below zero stops the save.
    ''' </summary>
    Public Function InsertData(ByVal dsSam As DataSet, ByVal blnEntry As Boolean, ByVal strEntryId As String, ByVal strComId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Dim drH As DataRow = dsSam.Tables("HEADER").Rows(0)
            Dim strDocType As String = CStr(drH("DOC_TYPE"))
            Dim dtmDocDate As Date = CDate(drH("DOC_DATE"))
            Dim strIsEntry As String = If(blnEntry, "Y", "N")
            Dim strDocId As String
            Dim dblTotal As Double = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    If strEntryId <> "" Then
                        If CStr(Db.Scalar(cn, "SELECT IFNULL(STATUS, '') FROM SndSamHeader WHERE DOC_ID = ? AND IS_ENTRY = 'Y'", strEntryId) & "") <> "P" Then
                            Throw New ApplicationException("Entry " & strEntryId & " is not pending approval.")
                        End If
                    End If
                    Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndSamHeader WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND IS_ENTRY = ?", strComId, strLocId, strDocType, strIsEntry))
                    strDocId = strLocId & strDocType & If(blnEntry, "E", "") & Format(intNo, "000000")
                    Dim intSr As Integer = 0
                    For Each drD As DataRow In dsSam.Tables("DETAIL").Rows
                        intSr += 1
                        Dim strProd As String = CStr(drD("PROD_ID"))
                        Dim strBatch As String = CStr(drD("BATCH_ID"))
                        Dim strToBatch As String = CStr(IIf(IsDBNull(drD("TO_BATCH_ID")), "", drD("TO_BATCH_ID")))
                        Dim dblQty As Double = CDbl(drD("QTY"))
                        If dblQty <= 0 Then Throw New ApplicationException("Line " & intSr & ": quantity must be more than zero.")
                        Dim objAvl As Object = Db.Scalar(cn, "SELECT QTY FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)
                        If objAvl Is Nothing OrElse IsDBNull(objAvl) Then Throw New ApplicationException("Line " & intSr & ": batch " & strBatch & " not found.")
                        Dim dblAvl As Double = CDbl(objAvl)
                        Dim dblStock As Double = If(IsIncrease(strDocType), dblQty, -dblQty)
                        If dblAvl + dblStock < 0 Then Throw New ApplicationException("Line " & intSr & ": quantity " & dblQty & " is more than the available quantity " & dblAvl & " of batch " & strBatch & ".")
                        Db.Execute(cn, "INSERT INTO SndSamDetail (DOC_ID, SR_NO, PROD_ID, BATCH_ID, TO_BATCH_ID, QTY, STOCK_QTY, AVL_QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, intSr, strProd, strBatch, strToBatch, dblQty, dblStock, dblAvl)
                        dblTotal += dblQty
                        If Not blnEntry Then
                            PostStock(cn, strComId, strLobId, strLocId, strDocId, dtmDocDate, strProd, strBatch, dblStock)
                            If strToBatch <> "" Then
                                If strToBatch = strBatch Then Throw New ApplicationException("Line " & intSr & ": the batch to transfer to is the same batch.")
                                If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strToBatch)) = 0 Then
                                    Throw New ApplicationException("Line " & intSr & ": batch " & strToBatch & " not found.")
                                End If
                                PostStock(cn, strComId, strLobId, strLocId, strDocId, dtmDocDate, strProd, strToBatch, dblQty)
                            End If
                        End If
                    Next
                    If intSr = 0 Then Throw New ApplicationException("No product lines to save.")
                    Db.Execute(cn, "INSERT INTO SndSamHeader (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, SAM_TYPE, IS_ENTRY, DOC_NO, DOC_DATE, REASON_ID, ACC_ID, REF_NO, REF_DATE, " & _
                        "REMARKS, STATUS, ENTRY_ID, TOTAL_QTY, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strDocId, strComId, strLobId, strLocId, strDocType, drH("SAM_TYPE"), strIsEntry, intNo, dtmDocDate, drH("REASON_ID"), drH("ACC_ID"), drH("REF_NO"), drH("REF_DATE"), _
                        drH("REMARKS"), If(blnEntry, "P", "A"), strEntryId, dblTotal, strUserId, dtmLogDate, strSystemIp)
                    If strEntryId <> "" Then
                        Db.Execute(cn, "UPDATE SndSamHeader SET STATUS = 'A', APPROVED_DOC_ID = ?, APPROVED_BY = ?, APPROVED_DATE = ? WHERE DOC_ID = ?", strDocId, strUserId, dtmLogDate, strEntryId)
                    End If
                    tx.Commit()
                End Using
            End Using
            Return strDocId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Sub PostStock(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strComId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal dtmDocDate As Date, ByVal strProdId As String, ByVal strBatchId As String, ByVal dblQty As Double)
        Db.Execute(cn, "UPDATE SndBatch SET QTY = IFNULL(QTY, 0) + ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", dblQty, strLocId, strProdId, strBatchId)
        Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
            strComId, strLobId, strLocId, strDocId, dtmDocDate, strProdId, strBatchId, dblQty)
    End Sub

    Private Shared Function Wild(ByVal strValue As String) As String
        If strValue Is Nothing OrElse Trim(strValue) = "" Then Return "%"
        Return strValue
    End Function

End Class

' Keeps non-saleable stock per location and moves it between locations through transfer notes and
' receipts; Save also posts issues to scrap. Each stock row holds QTY and OUT_QTY, and what is
' still available is their difference. cmdView_Click lists rows with some left, and a note raises
' OUT_QTY on the rows it sends. A note is stored pending ('P'): GetSTNDocuments lists the pending
' notes addressed to a location and GetSTNDetails gives their lines. A receipt then adds the
' received quantity as new 'NS' stock rows at that location and marks the note 'R'.
Namespace WsNonSaleableSTN

    ''' <summary>
    ''' Non-saleable stock transfer notes (TRAN_TYPE L) and their receipts at the other location (R).
    ''' The stock is SndNonSaleableStock; a note is SndDocument NSTN with SndNSTransfer and its lines,
    ''' and takes what it sends out of the sending location's stock rows (OUT_QTY); a receipt is
    ''' SndDocument NSRC and adds the received quantity as stock rows at the receiving location.
    ''' </summary>
    Partial Public Class WsNonSaleableSTN

        ''' <summary>
        ''' Product and account columns shared by the line queries; the account is a LEFT JOIN, so a
        ''' line without an account still appears, with '' as its code and name.
        ''' </summary>
        Private Const LINE_COLUMNS As String = "P.PROD_CODE, P.PROD_NAME, IFNULL(A.ACC_CODE, '') AS ACC_CODE, IFNULL(A.ACC_NAME, '') AS ACC_NAME "

        ''' <summary>
        ''' The non-saleable stock still at the location of a storage (first table: DOC_ID, DOC_NO,
        ''' USER_DOC_NO, DOC_DATE, ACC_ID, ACC_CODE, ACC_NAME, CN_ID, PROD_ID, PROD_CODE, PROD_NAME,
        ''' BATCH_ID, REASON_ID, AVLQTY). strFrom: the document filter (% for all).
        ''' </summary>
        Public Function cmdView_Click(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strFrom As String, ByVal strStorageId As String) As DataSet
            Try
                ' AVLQTY is QTY less OUT_QTY, with NULL read as 0, and only rows with some left
                ' are returned: QTY 10 with OUT_QTY 4 gives 6, while QTY 5 with OUT_QTY 5 is left
                ' out. A NULL STORAGE_ID matches as 'NS', which is the storage Save gives received
                ' stock. An empty strFrom becomes '%', so every document matches.
                Return Db.GetDataSet("Stock", "SELECT S.DOC_ID, IFNULL(S.DOC_NO, '') AS DOC_NO, IFNULL(S.USER_DOC_NO, '') AS USER_DOC_NO, S.DOC_DATE, IFNULL(S.ACC_ID, '') AS ACC_ID, " & _
                    "IFNULL(S.CN_ID, '') AS CN_ID, S.PROD_ID, S.BATCH_ID, IFNULL(S.REASON_ID, '') AS REASON_ID, S.QTY - IFNULL(S.OUT_QTY, 0) AS AVLQTY, " & LINE_COLUMNS & _
                    "FROM SndNonSaleableStock S INNER JOIN SndHoProduct P ON P.PROD_ID = S.PROD_ID LEFT JOIN SndAccounts A ON A.ACC_ID = S.ACC_ID " & _
                    "WHERE S.LOC_ID = ? AND IFNULL(S.STORAGE_ID, 'NS') = ? AND S.DOC_ID LIKE ? AND S.QTY - IFNULL(S.OUT_QTY, 0) > 0 ORDER BY S.DOC_DATE, S.DOC_ID, P.PROD_NAME", _
                    strLocId, strStorageId, If(strFrom = "", "%", strFrom))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The notes sent from a location to this one and not yet received (USER_DOC_NO, REASON_NAME, DOC_ID, REASON_ID).</summary>
        Public Function GetSTNDocuments(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strWhere As String, ByVal strFromLoc As String, ByVal strTranType As String) As DataSet
            Try
                ' H.LOC_ID is the sending location (strFromLoc) and H.TO_LOC_ID is this one. A
                ' NULL status counts as pending, and Save sets a received note to 'R', which drops
                ' it from this list. REASON_ID and REASON_NAME come from the note's STORAGE_ID,
                ' named 'Non Saleable' when SndHoReason lacks it.
                Return Db.GetDataSet("STN", "SELECT D.USER_DOC_NO, IFNULL(R.REASON_NAME, 'Non Saleable') AS REASON_NAME, D.DOC_ID, H.STORAGE_ID AS REASON_ID FROM SndNSTransfer H " & _
                    "INNER JOIN SndDocument D ON D.DOC_ID = H.DOC_ID LEFT JOIN SndHoReason R ON R.REASON_ID = H.STORAGE_ID " & _
                    "WHERE H.TRAN_TYPE = 'L' AND H.LOC_ID = ? AND H.TO_LOC_ID = ? AND IFNULL(H.STN_STATUS, 'P') = 'P' ORDER BY D.DOC_NO", strFromLoc, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The lines of a note to receive (the columns of cmdView_Click, AVLQTY the quantity sent).</summary>
        Public Function GetSTNDetails(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strStorageId As String, ByVal strStnId As String) As DataSet
            Try
                ' Gives the same columns as cmdView_Click. DOC_ID is the line's source stock
                ' document, not the note, and AVLQTY is the quantity sent. Save's receipt branch
                ' finds the note line again by this DOC_ID, product and batch.
                Return Db.GetDataSet("Stock", "SELECT T.SRC_DOC_ID AS DOC_ID, IFNULL(T.SRC_DOC_NO, '') AS DOC_NO, IFNULL(T.SRC_USER_DOC_NO, '') AS USER_DOC_NO, T.SRC_DOC_DATE AS DOC_DATE, " & _
                    "IFNULL(T.ACC_ID, '') AS ACC_ID, IFNULL(T.CN_ID, '') AS CN_ID, T.PROD_ID, T.BATCH_ID, IFNULL(T.REASON_ID, '') AS REASON_ID, T.OUT_QTY AS AVLQTY, " & LINE_COLUMNS & _
                    "FROM SndNSTransferDetail T INNER JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID LEFT JOIN SndAccounts A ON A.ACC_ID = T.ACC_ID WHERE T.DOC_ID = ? ORDER BY T.SEQ_ID", strStnId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The notes (L) or receipts (R) of the location that match the form's filter (strFilter: " AND …"
        ''' on [USER_DOC_NO], SndDocument.[DOC_DATE], [REF_NO], [REF_DATE], Storage_id).
        ''' </summary>
        Public Function cmdFind_Click(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strWhere As String, ByVal strFilter As String, ByVal strTranType As String) As DataSet
            Try
                ' strWhere and strFilter are appended to the SQL text as given, so each must be
                ' empty or start with " AND". STN_NO and STN_DATE look up the document in STN_ID,
                ' which Save fills only for receipts. LOC_NAME names TO_LOC_ID: the destination
                ' for a note, the sending location for a receipt.
                Return Db.GetDataSet("Documents", "SELECT H.DOC_ID, H.STORAGE_ID, H.TO_LOC_ID, USER_DOC_NO, SndDocument.DOC_DATE, IFNULL(H.REF_NO, '') AS REF_NO, H.REF_DATE, " & _
                    "IFNULL(SndDocument.REMARKS, '') AS REMARKS, IFNULL(L.LOC_NAME, '') AS LOC_NAME, IFNULL(R.REASON_NAME, 'Non Saleable') AS REASON_NAME, " & _
                    "IFNULL((SELECT S.USER_DOC_NO FROM SndDocument S WHERE S.DOC_ID = H.STN_ID), '') AS STN_NO, (SELECT S.DOC_DATE FROM SndDocument S WHERE S.DOC_ID = H.STN_ID) AS STN_DATE " & _
                    "FROM SndDocument INNER JOIN SndNSTransfer H ON H.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndHoLocation L ON L.LOC_ID = H.TO_LOC_ID LEFT JOIN SndHoReason R ON R.REASON_ID = H.STORAGE_ID " & _
                    "WHERE H.LOC_ID = ? AND H.TRAN_TYPE = ? " & strWhere & strFilter & " ORDER BY SndDocument.DOC_NO", strLocId, strTranType)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>A note's or receipt's lines (first table; the second an empty copy): OUT_QTY, REF_QTY, IN_QTY and the stock columns.</summary>
        Public Function GetDetails(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal strStorageId As String, ByVal strTranType As String) As DataSet
            Try
                ' For a note, OUT_QTY and REF_QTY are the quantity sent and IN_QTY is 0. For a
                ' receipt, OUT_QTY is 0, REF_QTY is the note's quantity and IN_QTY is what was
                ' received.
                Dim ds As DataSet = Db.GetDataSet("Details", "SELECT T.SRC_DOC_ID AS DOC_ID, IFNULL(T.SRC_DOC_NO, '') AS DOC_NO, IFNULL(T.SRC_USER_DOC_NO, '') AS USER_DOC_NO, T.SRC_DOC_DATE AS DOC_DATE, " & _
                    "IFNULL(T.ACC_ID, '') AS ACC_ID, IFNULL(T.CN_ID, '') AS CN_ID, T.PROD_ID, T.BATCH_ID, T.OUT_QTY, T.REF_QTY, T.IN_QTY, " & LINE_COLUMNS & _
                    "FROM SndNSTransferDetail T INNER JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID LEFT JOIN SndAccounts A ON A.ACC_ID = T.ACC_ID WHERE T.DOC_ID = ? ORDER BY T.SEQ_ID", strDocId)
                ' Clone copies only the columns, so the second table starts empty; it needs
                ' another name because a DataSet cannot hold two tables named Details.
                Dim dt As DataTable = ds.Tables(0).Clone()
                dt.TableName = "Details1"
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves a transfer note to strToLoc (dsData's second table: the stock lines sent); returns the message.</summary>
        Public Function Insert(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYear As String, ByVal strLoginDate As String, ByVal strRemarks As String, _
                               ByVal strUserId As String, ByVal intStatus As Integer, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal dsData As DataSet, ByVal strStorageId As String, ByVal strToLoc As String) As String
            Try
                ' Failures, such as an empty line table, come back as a string starting "ERR: "
                ' rather than as an exception, so callers must test for that prefix.
                Return Save("L", strCompId, strLobId, strLocId, strLoginDate, strRemarks, strUserId, strRefNo, dtRefDate, dsData, strStorageId, strToLoc, "") & " Saved Sucessfully"
            Catch ex As Exception
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>Saves the receipt of the note strStnId from strFromLoc; returns the message.</summary>
        Public Function InsertSTNs(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYear As String, ByVal strLoginDate As String, ByVal strRemarks As String, _
                                   ByVal strUserId As String, ByVal intStatus As Integer, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal dsData As DataSet, ByVal strStorageId As String, ByVal strFromLoc As String, ByVal strStnId As String) As String
            Try
                ' strFromLoc becomes Save's strOtherLoc and so is stored in the receipt's
                ' TO_LOC_ID; strStnId is the note that gets marked received.
                Return Save("R", strCompId, strLobId, strLocId, strLoginDate, strRemarks, strUserId, strRefNo, dtRefDate, dsData, strStorageId, strFromLoc, strStnId) & " Saved Sucessfully"
            Catch ex As Exception
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Posts a note (L), a receipt (R) or an issue to scrap (I) of the lines in dsData's last table
        ''' (DOC_ID, CN_ID, Prod_ID, Batch_ID, ScrapQty, RecQty, REASON_ID); returns "<kind> No. <n>".
        ''' </summary>
        Friend Shared Function Save(ByVal strTranType As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLoginDate As String, ByVal strRemarks As String, _
                                    ByVal strUserId As String, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal dsData As DataSet, ByVal strStorageId As String, ByVal strOtherLoc As String, ByVal strStnId As String, _
                                    Optional ByVal strLrNo As String = "", Optional ByVal objLrDate As Object = Nothing, Optional ByVal strTransporter As String = "", Optional ByVal strCaseNo As String = "") As String
            ' Any type other than L or R is posted as ISCR and follows the note branch below.
            Dim strDocType As String = If(strTranType = "L", "NSTN", If(strTranType = "R", "NSRC", "ISCR"))
            Dim strDocNo As String = ""
            Dim dtDate As Date = bsBilling.LoginDate(strLoginDate)
            ' A reference date in year 1900 or earlier, such as an unset Date, is stored as NULL.
            Dim objRefDate As Object = If(dtRefDate.Year <= 1900, CObj(DBNull.Value), CObj(dtRefDate))
            ' The lines are the last table, so dsData may carry other tables first; with no rows,
            ' the call fails before a connection is opened.
            Dim dtLines As DataTable = dsData.Tables(dsData.Tables.Count - 1)
            If dtLines.Rows.Count = 0 Then Throw New ApplicationException("No product to save")
            ' Every write below runs under one transaction that is committed only after all lines
            ' pass their checks; an exception leaves Commit unreached, and the writes are not
            ' kept.
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' strDocNo is used afterwards as the new document's number, both in the
                    ' received stock rows and in the returned message.
                    Dim strDocId As String = bsBilling.NewDocument(cn, strCompId, strLocId, strLobId, strDocType, strTranType, dtDate, "", 0, strRefNo, strRemarks, strUserId, strDocNo)
                    ' An other-location of "NULL" is stored as "". A note starts as 'P' so it can
                    ' be received; receipts and scrap issues are 'C'.
                    Db.Execute(cn, "INSERT INTO SndNSTransfer (DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, STORAGE_ID, TO_LOC_ID, REF_NO, REF_DATE, STN_ID, STN_STATUS, LR_NO, LR_DATE, TRANSPORTER, CASE_NO, USER_ID, LOG_DATE) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strDocId, strCompId, strLobId, strLocId, strTranType, strStorageId, If(strOtherLoc = "NULL", "", strOtherLoc), strRefNo, objRefDate, _
                        strStnId, If(strTranType = "L", "P", "C"), strLrNo, If(objLrDate, DBNull.Value), strTransporter, strCaseNo, strUserId, Now)
                    Dim intSeq As Integer = 0
                    For Each dr As DataRow In dtLines.Rows
                        Dim strSrc As String = dr("DOC_ID").ToString, strProd As String = dr("Prod_ID").ToString, strBatch As String = dr("Batch_ID").ToString
                        Dim dblQty As Double = Val(dr("ScrapQty").ToString)
                        ' Without a RecQty column every received quantity is 0; Val reads
                        ' non-numeric text as 0.
                        Dim dblRec As Double = If(dtLines.Columns.Contains("RecQty"), Val(dr("RecQty").ToString), 0)
                        intSeq += 1
                        If strTranType = "R" Then
                            ' Receiving less than was sent is allowed: sent 10, received 8 stores
                            ' REF_QTY 10 and IN_QTY 8, and only the 8 become stock.
                            If dblRec > dblQty Then Throw New ApplicationException("Received Qty of " & strProd & " batch " & strBatch & " is more than the STN Qty " & dblQty)
                            ' The source document number, date, account, CN and reason are copied
                            ' from the note line to the receipt line.
                            Dim drSrc As DataRow = Db.GetDataSet("T", "SELECT * FROM SndNSTransferDetail WHERE DOC_ID = ? AND SRC_DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strStnId, strSrc, strProd, strBatch).Tables(0).Rows(0)
                            Db.Execute(cn, "INSERT INTO SndNSTransferDetail (DOC_ID, SEQ_ID, SRC_DOC_ID, SRC_DOC_NO, SRC_USER_DOC_NO, SRC_DOC_DATE, ACC_ID, CN_ID, PROD_ID, BATCH_ID, REASON_ID, OUT_QTY, REF_QTY, IN_QTY) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", strDocId, intSeq, strSrc, drSrc("SRC_DOC_NO"), drSrc("SRC_USER_DOC_NO"), drSrc("SRC_DOC_DATE"), drSrc("ACC_ID"), drSrc("CN_ID"), strProd, strBatch, drSrc("REASON_ID"), dblQty, dblRec)
                            If dblRec > 0 Then
                                ' The new stock row belongs to the receiving location and to the
                                ' receipt itself (its id and number, storage 'NS'), with no
                                ' OUT_QTY, so cmdView_Click shows it in full.
                                Db.Execute(cn, "INSERT INTO SndNonSaleableStock (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CN_ID, PROD_ID, BATCH_ID, REASON_ID, STORAGE_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'NS', ?)", _
                                    strCompId, strLobId, strLocId, strDocId, strDocNo, strDocNo, dtDate, drSrc("ACC_ID"), drSrc("CN_ID"), strProd, strBatch, drSrc("REASON_ID"), dblRec)
                            End If
                        Else
                            ' Notes and scrap issues draw on this location's row with the line's
                            ' source document, product and batch; if several rows match, the first
                            ' one is used.
                            Dim ds As DataSet = Db.GetDataSet("T", "SELECT * FROM SndNonSaleableStock WHERE LOC_ID = ? AND DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strSrc, strProd, strBatch)
                            If ds.Tables(0).Rows.Count = 0 Then Throw New ApplicationException("No non-saleable stock of " & strProd & " batch " & strBatch & " in " & strSrc)
                            Dim drSrc As DataRow = ds.Tables(0).Rows(0)
                            ' With QTY 10 and OUT_QTY 3, 7 is available, so 7 may be sent while 8
                            ' or 0 is refused.
                            Dim dblAvl As Double = Val(drSrc("QTY").ToString) - Val(drSrc("OUT_QTY").ToString)
                            If dblQty <= 0 OrElse dblQty > dblAvl Then Throw New ApplicationException("Qty of " & strProd & " batch " & strBatch & " must be between 1 and the available " & dblAvl)
                            Db.Execute(cn, "INSERT INTO SndNSTransferDetail (DOC_ID, SEQ_ID, SRC_DOC_ID, SRC_DOC_NO, SRC_USER_DOC_NO, SRC_DOC_DATE, ACC_ID, CN_ID, PROD_ID, BATCH_ID, REASON_ID, OUT_QTY, REF_QTY, IN_QTY) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0)", strDocId, intSeq, strSrc, drSrc("DOC_NO"), drSrc("USER_DOC_NO"), drSrc("DOC_DATE"), drSrc("ACC_ID"), drSrc("CN_ID"), strProd, strBatch, drSrc("REASON_ID"), dblQty, dblQty)
                            ' From the example above, 3 + 7 makes OUT_QTY 10, and the row drops
                            ' out of cmdView_Click.
                            Db.Execute(cn, "UPDATE SndNonSaleableStock SET OUT_QTY = IFNULL(OUT_QTY, 0) + ? WHERE LOC_ID = ? AND DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", dblQty, strLocId, strSrc, strProd, strBatch)
                        End If
                    Next
                    ' Once marked 'R', the note leaves GetSTNDocuments and so cannot be received
                    ' again through it.
                    If strTranType = "R" Then Db.Execute(cn, "UPDATE SndNSTransfer SET STN_STATUS = 'R' WHERE DOC_ID = ?", strStnId)
                    tx.Commit()
                End Using
            End Using
            Dim strWhat As String = If(strTranType = "L", "Nonsaleable Stock Transfer", If(strTranType = "R", "Nonsaleable Stock Receipt", "Issue To Scrap"))
            Return strWhat & " No. " & strDocNo
        End Function

    End Class

End Namespace

' Lists, issues and receives non-saleable stock held by location, product, batch and reason.
' cmdView_Click shows a reason's stock. Insert splits the quantities entered for each product and
' batch over individual stock rows and passes them to WsNonSaleableSTN.Save as an issue to scrap
' or to a location. GetScrapDocuments and GetScrapFromLocations offer the issues waiting at the
' receiving location, and InsertScarpFromLocations spreads the received quantities over that
' issue's lines before saving the receipt. cmdFind_Click, flxView_DblClick and UpdateLRDtls read
' saved documents back and set their transport details.
Namespace wsIssueToScrap

    ''' <summary>
    ''' Issue of non-saleable stock (SndNonSaleableStock) to scrap (TRAN_TYPE I) or to another location
    ''' (L), and its receipt there (R), by product and batch of a reason (storage). The documents are
    ''' those of WsNonSaleableSTN (SndDocument ISCR / NSTN / NSRC, SndNSTransfer and its lines).
    ''' </summary>
    Partial Public Class wsIssueToScrap

        ''' <summary>
        ''' Stock rows of one location and reason with quantity left. A row belongs to the reason
        ''' when its storage (Null counts as 'NS') or its reason equals the given id, so callers
        ''' bind three values in order: location, id, id. The text ends with a space so callers can
        ''' append AND, GROUP BY or ORDER BY.
        ''' </summary>
        Private Const STOCK_OF_REASON As String = "FROM SndNonSaleableStock S INNER JOIN SndHoProduct P ON P.PROD_ID = S.PROD_ID " & _
            "WHERE S.LOC_ID = ? AND (IFNULL(S.STORAGE_ID, 'NS') = ? OR IFNULL(S.REASON_ID, '') = ?) AND S.QTY - IFNULL(S.OUT_QTY, 0) > 0 "

        ''' <summary>
        ''' Expiry of the batch on the row aliased {0}. The bound location's batch record is
        ''' preferred and any other location's is the fallback, so one batch yields one date. It
        ''' takes one parameter, which must come before those of the main query because the subquery
        ''' sits in the SELECT list.
        ''' </summary>
        Private Const EXPIRY As String = "(SELECT B.EXP_DATE FROM SndBatch B WHERE B.PROD_ID = {0}.PROD_ID AND B.BATCH_ID = {0}.BATCH_ID ORDER BY CASE WHEN B.LOC_ID = ? THEN 0 ELSE 1 END LIMIT 1)"

        ''' <summary>The transporters (table dsTrns: TRANSPORTER_ID, TRANSPORTER_NAME).</summary>
        Public Function getTransName(ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("dsTrns", "SELECT TRANSPORTER_ID, TRANSPORTER_NAME FROM SndTransporter ORDER BY TRANSPORTER_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The non-saleable stock of a reason by product and batch (Prod_ID, Prod_Code, Prod_Name, Batch_ID, EXP_DATE, AvlQty, ScrapQty 0).</summary>
        Public Function cmdView_Click(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strFromDate As String, ByVal strReasonId As String) As DataSet
            Try
                ' The expiry location is bound first, then STOCK_OF_REASON's location, id and id.
                ' ScrapQty starts at 0 for the user to fill in.
                Return Db.GetDataSet("Details", "SELECT S.PROD_ID AS Prod_ID, P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_Name, S.BATCH_ID AS Batch_ID, " & String.Format(EXPIRY, "S") & " AS EXP_DATE, " & _
                    "SUM(S.QTY - IFNULL(S.OUT_QTY, 0)) AS AvlQty, 0 AS ScrapQty " & STOCK_OF_REASON & "GROUP BY S.PROD_ID, P.PROD_CODE, P.PROD_NAME, S.BATCH_ID ORDER BY P.PROD_NAME, S.BATCH_ID", _
                    strLocId, strLocId, strReasonId, strReasonId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The documents of the location (table Header) that match the form's filter (strFilter:
        ''' " AND …" on SndDocument.[USER_DOC_NO], SndDocument.[DOC_DATE], [REF_NO], [REF_DATE], [LR_NO],
        ''' [LR_DATE], [TRANSPORTER_NAME], [CASES], Storage_id).
        ''' </summary>
        Public Function cmdFind_Click(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strKey As String, ByVal strFilter As String, ByVal strTranType As String) As DataSet
            Try
                ' The inner query is aliased SndDocument so that strFilter's SndDocument.[column]
                ' terms resolve against its output columns. REASON_NAME shows 'Non Saleable' when
                ' STORAGE_ID matches no reason. TRANSPORTER_ID and TRANSPORTER_NAME both carry the
                ' stored TRANSPORTER value.
                Return Db.GetDataSet("Header", "SELECT * FROM (SELECT H.DOC_ID, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, IFNULL(H.REF_NO, '') AS REF_NO, H.REF_DATE, " & _
                    "IFNULL(R.REASON_NAME, 'Non Saleable') AS REASON_NAME, IFNULL(SndDocument.REMARKS, '') AS REMARKS, H.STORAGE_ID, IFNULL(L.LOC_NAME, '') AS LOC_NAME, IFNULL(H.TO_LOC_ID, '') AS TO_LOC_ID, " & _
                    "IFNULL(H.STN_ID, '') AS REF_ID, IFNULL((SELECT S.USER_DOC_NO FROM SndDocument S WHERE S.DOC_ID = H.STN_ID), '') AS REF_USER_NO, IFNULL(H.LR_NO, '') AS LR_NO, H.LR_DATE, " & _
                    "IFNULL(H.TRANSPORTER, '') AS TRANSPORTER_ID, IFNULL(H.TRANSPORTER, '') AS TRANSPORTER_NAME, IFNULL(H.CASE_NO, '') AS CASES, H.LOC_ID, H.TRAN_TYPE, SndDocument.DOC_NO " & _
                    "FROM SndDocument INNER JOIN SndNSTransfer H ON H.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndHoLocation L ON L.LOC_ID = H.TO_LOC_ID LEFT JOIN SndHoReason R ON R.REASON_ID = H.STORAGE_ID) SndDocument " & _
                    "WHERE LOC_ID = ? AND TRAN_TYPE = ? " & strFilter & " ORDER BY DOC_NO", strLocId, strTranType)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>A document's lines by product and batch (first table: Prod_ID … AvlQty, ScrapQty, Qty, REF_QTY) and DocDetails (its header).</summary>
        Public Function flxView_DblClick(ByVal strDocId As String) As DataSet
            Try
                ' AvlQty adds the issued and referenced quantities. ScrapQty is the received
                ' quantity on a receipt (R) and the issued quantity otherwise. Ordering by the
                ' lowest SEQ_ID keeps the lines in entry order after grouping.
                Dim ds As DataSet = Db.GetDataSet("Details", "SELECT T.PROD_ID AS Prod_ID, P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_Name, T.BATCH_ID AS Batch_ID, " & String.Format(EXPIRY, "T") & " AS EXP_DATE, " & _
                    "SUM(T.OUT_QTY + T.REF_QTY) AS AvlQty, SUM(CASE WHEN H.TRAN_TYPE = 'R' THEN T.IN_QTY ELSE T.OUT_QTY END) AS ScrapQty, SUM(T.IN_QTY) AS Qty, SUM(T.REF_QTY) AS REF_QTY " & _
                    "FROM SndNSTransferDetail T INNER JOIN SndNSTransfer H ON H.DOC_ID = T.DOC_ID INNER JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID WHERE T.DOC_ID = ? " & _
                    "GROUP BY T.PROD_ID, P.PROD_CODE, P.PROD_NAME, T.BATCH_ID ORDER BY MIN(T.SEQ_ID)", "", strDocId)
                Db.Fill(ds, "DocDetails", "SELECT H.*, D.USER_DOC_NO, D.DOC_DATE, D.REMARKS FROM SndNSTransfer H INNER JOIN SndDocument D ON D.DOC_ID = H.DOC_ID WHERE H.DOC_ID = ?", strDocId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The issues to this location from another and not yet received (USER_DOC_NO, REASON_NAME, DOC_ID, REASON_ID).</summary>
        Public Function GetScrapDocuments(ByVal strLocId As String, ByVal strFromLoc As String, ByVal strCompId As String, ByVal strLobId As String) As DataSet
            ' No Try here, so errors reach the caller unwrapped. Type R asks for the issues that
            ' are still to be received.
            Return New WsNonSaleableSTN.WsNonSaleableSTN().GetSTNDocuments(strLobId, strCompId, strLocId, "", strFromLoc, "R")
        End Function

        ''' <summary>An issue's lines to receive (first table as cmdView_Click, with LR_DATE) and an empty TaxDetails.</summary>
        Public Function GetScrapFromLocations(ByVal strLocId As String, ByVal strFromLoc As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strFromDate As String, ByVal strReasonId As String, ByVal strStnId As String) As DataSet
            Try
                ' Binding order is the expiry location, the issue's DOC_ID, then the issuing
                ' location. AvlQty and ScrapQty both start at the issued total, so the whole issue
                ' is received unless edited. LR_DATE falls back to the document date.
                Dim ds As DataSet = Db.GetDataSet("Details", "SELECT T.PROD_ID AS Prod_ID, P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_Name, T.BATCH_ID AS Batch_ID, " & String.Format(EXPIRY, "T") & " AS EXP_DATE, " & _
                    "SUM(T.OUT_QTY) AS AvlQty, SUM(T.OUT_QTY) AS ScrapQty, IFNULL(H.LR_DATE, D.DOC_DATE) AS LR_DATE FROM SndNSTransferDetail T INNER JOIN SndNSTransfer H ON H.DOC_ID = T.DOC_ID " & _
                    "INNER JOIN SndDocument D ON D.DOC_ID = H.DOC_ID INNER JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID WHERE T.DOC_ID = ? AND H.LOC_ID = ? " & _
                    "GROUP BY T.PROD_ID, P.PROD_CODE, P.PROD_NAME, T.BATCH_ID ORDER BY MIN(T.SEQ_ID)", strLocId, strStnId, strFromLoc)
                ' The table is added empty, for callers that expect it in the result.
                ds.Tables.Add("TaxDetails")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves an issue to scrap (strToLoc "NULL") or to another location; returns the message.</summary>
        Public Function Insert(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYear As String, ByVal strLoginDate As String, ByVal strRemarks As String, _
                               ByVal strUserId As String, ByVal intStatus As Integer, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal dsData As DataSet, ByVal strReasonId As String, ByVal strToLoc As String, _
                               ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strLrNo As String, ByVal dtLrDate As Date, ByVal strTransporter As String, ByVal objCases As Object) As String
            Try
                ' The lines are by product and batch: their quantity is taken from the reason's stock rows, oldest first.
                Dim dsLines As New DataSet
                Dim dt As DataTable = dsLines.Tables.Add("Lines")
                For Each strCol As String In New String() {"DOC_ID", "Prod_ID", "Batch_ID", "ScrapQty"}
                    dt.Columns.Add(strCol)
                Next
                For Each dr As DataRow In dsData.Tables(0).Rows
                    ' Allocation is first in, first out over the reason's stock rows, oldest
                    ' DOC_DATE and DOC_ID first. For example, 10 to scrap against rows with 6 and
                    ' 8 available gives two lines, 6 and 4.
                    Dim dblLeft As Double = Val(dr("ScrapQty").ToString)
                    For Each drStock As DataRow In Db.GetDataSet("T", "SELECT S.DOC_ID, S.QTY - IFNULL(S.OUT_QTY, 0) AS AVL " & STOCK_OF_REASON & "AND S.PROD_ID = ? AND S.BATCH_ID = ? ORDER BY S.DOC_DATE, S.DOC_ID", _
                                                                       strLocId, strReasonId, strReasonId, dr("Prod_ID"), dr("Batch_ID")).Tables(0).Rows
                        If dblLeft <= 0 Then Exit For
                        Dim dblTake As Double = Math.Min(dblLeft, CDbl(drStock("AVL")))
                        dt.Rows.Add(drStock("DOC_ID"), dr("Prod_ID"), dr("Batch_ID"), dblTake)
                        dblLeft -= dblTake
                    Next
                    ' This returns before Save runs, so nothing is written when a line asks for
                    ' more than the stock has.
                    If dblLeft > 0 Then Return "Scrap Qty of " & dr("Prod_ID").ToString & " batch " & dr("Batch_ID").ToString & " is more than the available qty"
                Next
                ' A date in year 1900 or earlier, including an unset Date, is stored as Null.
                ' Cases of 0 or non-numeric text are saved blank.
                Dim objLrDate As Object = If(dtLrDate.Year <= 1900, CObj(DBNull.Value), CObj(dtLrDate))
                ' strToLoc "NULL" selects type I (scrap), and any other value selects L (transfer
                ' to that location).
                Return WsNonSaleableSTN.WsNonSaleableSTN.Save(If(strToLoc = "NULL", "I", "L"), strCompId, strLobId, strLocId, strLoginDate, strRemarks, strUserId, strRefNo, dtRefDate, dsLines, strReasonId, strToLoc, "", _
                    strLrNo, objLrDate, strTransporter, If(Val(objCases.ToString) = 0, "", objCases.ToString)) & " Saved Successfully"
            Catch ex As Exception
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>Saves the receipt of the issue strStnId (lines by product and batch, ScrapQty received); returns the message.</summary>
        Public Function InsertScarpFromLocations(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYear As String, ByVal strLoginDate As String, ByVal strRemarks As String, _
                                                 ByVal strUserId As String, ByVal intStatus As Integer, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal dsData As DataSet, ByVal strReasonId As String, ByVal strFromLoc As String, ByVal strStnId As String) As String
            Try
                Dim dsLines As New DataSet
                Dim dt As DataTable = dsLines.Tables.Add("Lines")
                For Each strCol As String In New String() {"DOC_ID", "Prod_ID", "Batch_ID", "ScrapQty", "RecQty"}
                    dt.Columns.Add(strCol)
                Next
                For Each dr As DataRow In dsData.Tables(0).Rows
                    ' The received quantity is spread over the issue's lines for the product and
                    ' batch in SEQ_ID order. Every issue line gets a row, with its issued OUT_QTY
                    ' as ScrapQty and the share taken as RecQty. For example, receiving 7 against
                    ' lines of 5 and 4 gives RecQty 5 and 2. A line gets 0 once nothing is left,
                    ' and lines never carry more than was issued.
                    Dim dblLeft As Double = Val(dr("ScrapQty").ToString)
                    For Each drLine As DataRow In Db.GetDataSet("T", "SELECT SRC_DOC_ID, OUT_QTY FROM SndNSTransferDetail WHERE DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? ORDER BY SEQ_ID", strStnId, dr("Prod_ID"), dr("Batch_ID")).Tables(0).Rows
                        Dim dblTake As Double = Math.Min(dblLeft, CDbl(drLine("OUT_QTY")))
                        dt.Rows.Add(drLine("SRC_DOC_ID"), dr("Prod_ID"), dr("Batch_ID"), drLine("OUT_QTY"), dblTake)
                        dblLeft -= dblTake
                    Next
                Next
                ' The issue's id is passed along so Save can link the receipt to the issue it
                ' settles.
                Return WsNonSaleableSTN.WsNonSaleableSTN.Save("R", strCompId, strLobId, strLocId, strLoginDate, strRemarks, strUserId, strRefNo, dtRefDate, dsLines, strReasonId, strFromLoc, strStnId) & " Saved Successfully"
            Catch ex As Exception
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>Sets the LR details of issues to a location (table LRDtls: DOC_ID, LR_NO, LR_DATE, TRANSPORTER_ID, CASES); returns the message.</summary>
        Public Function UpdateLRDtls(ByVal dsLr As DataSet) As String
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsLr.Tables(0).Rows
                            ' Each row overwrites all four LR fields of its document. CASES and
                            ' TRANSPORTER_ID are stored as text, so Null values become empty
                            ' strings.
                            Db.Execute(cn, "UPDATE SndNSTransfer SET LR_NO = ?, LR_DATE = ?, TRANSPORTER = ?, CASE_NO = ? WHERE DOC_ID = ?", dr("LR_NO"), dr("LR_DATE"), dr("TRANSPORTER_ID").ToString, dr("CASES").ToString, dr("DOC_ID"))
                        Next
                        ' The commit comes only after every row has been updated, so an exception
                        ' on any row skips it. The error is returned as an "ERR: " message rather
                        ' than thrown.
                        tx.Commit()
                    End Using
                End Using
                Return "LR Details Updated Successfully"
            Catch ex As Exception
                Return "ERR: " & ex.Message
            End Try
        End Function

    End Class

End Namespace

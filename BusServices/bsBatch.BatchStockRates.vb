''' <summary>Batches with their stock and rates.</summary>
Partial Public Class bsBatch

    ''' <summary>
    ''' The batches of a product at a location (strBatchId a batch or %; team and company may be
    ''' patterns) as table BatchRate: BATCH_ID, MFG_DATE, EXP_DATE, STOCK (SndStockLedger), HOLD_QTY,
    ''' AVL_QTY (stock less the held quantity), OP_QTY (the opening balance), BATCH_HOLD, ISUCP/UCP,
    ''' and the rates for the state (STATE_ID, MRP, UED, NRP, TRF, RATE1..RATE9; the state's own
    ''' rate, else the ALL-states rate). blnAvailableOnly leaves out held batches and those without
    ''' free stock. strUCP and blnOther are accepted as the callers pass them (the rate of the state
    ''' is taken whichever the product's UCP flag). Table BatchDetails: the latest remark of a
    ''' quantity-wise hold of the product at the location (REMARKS).
    ''' </summary>
    Public Function GetBatchesQtyRate(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strUCP As String, ByVal strStateId As String, ByVal blnAvailableOnly As Boolean, ByVal blnOther As Boolean) As DataSet
        Try
            Dim strSql As String = "SELECT * FROM (SELECT B.COM_ID, B.LOB_ID, B.LOC_ID, B.PROD_ID, B.BATCH_ID, B.MFG_DATE, B.EXP_DATE, IFNULL(B.BATCH_HOLD, 'N') AS BATCH_HOLD, " & _
                "IFNULL(B.ISUCP, 'N') AS ISUCP, IFNULL(B.ISUCP, 'N') AS UCP, B.TAX_PAID, B.MFG_NAME, " & _
                "IFNULL((SELECT SUM(L.QTY) FROM SndStockLedger L WHERE L.LOC_ID = B.LOC_ID AND L.PROD_ID = B.PROD_ID AND L.BATCH_ID = B.BATCH_ID), IFNULL(B.QTY, 0)) AS STOCK, " & _
                "IFNULL((SELECT SUM(L.QTY) FROM SndStockLedger L WHERE L.LOC_ID = B.LOC_ID AND L.PROD_ID = B.PROD_ID AND L.BATCH_ID = B.BATCH_ID), IFNULL(B.QTY, 0)) AS QTY, " & _
                "IFNULL(B.HOLD_QTY, 0) AS HOLD_QTY, " & _
                "IFNULL((SELECT SUM(L.QTY) FROM SndStockLedger L WHERE L.LOC_ID = B.LOC_ID AND L.PROD_ID = B.PROD_ID AND L.BATCH_ID = B.BATCH_ID), IFNULL(B.QTY, 0)) - IFNULL(B.HOLD_QTY, 0) AS AVL_QTY, " & _
                "IFNULL((SELECT SUM(L.QTY) FROM SndStockLedger L WHERE L.LOC_ID = B.LOC_ID AND L.PROD_ID = B.PROD_ID AND L.BATCH_ID = B.BATCH_ID AND L.DOC_TYPE = 'OPBAL'), 0) AS OP_QTY, " & _
                "R.STATE_ID, IFNULL(R.MRP, 0) AS MRP, IFNULL(R.UED, 0) AS UED, IFNULL(R.NRP, 0) AS NRP, IFNULL(R.TRF, 0) AS TRF, " & _
                "IFNULL(R.RATE1, 0) AS RATE1, IFNULL(R.RATE2, 0) AS RATE2, IFNULL(R.RATE3, 0) AS RATE3, IFNULL(R.RATE4, 0) AS RATE4, IFNULL(R.RATE5, 0) AS RATE5, " & _
                "IFNULL(R.RATE6, 0) AS RATE6, IFNULL(R.RATE7, 0) AS RATE7, IFNULL(R.RATE8, 0) AS RATE8, IFNULL(R.RATE9, 0) AS RATE9 " & _
                "FROM SndBatch B LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID AND R.STATE_ID = " & _
                "(SELECT R2.STATE_ID FROM SndBatchRate R2 WHERE R2.LOC_ID = B.LOC_ID AND R2.PROD_ID = B.PROD_ID AND R2.BATCH_ID = B.BATCH_ID AND R2.STATE_ID IN (?, 'ALL') ORDER BY R2.STATE_ID = 'ALL' LIMIT 1) " & _
                "WHERE B.LOC_ID LIKE ? AND B.LOB_ID LIKE ? AND B.COM_ID LIKE ? AND B.PROD_ID = ? AND B.BATCH_ID LIKE ?) " & _
                "WHERE ? = 0 OR (BATCH_HOLD <> 'Y' AND AVL_QTY > 0) ORDER BY EXP_DATE, BATCH_ID"
            Dim ds As DataSet = Db.GetDataSet("BatchRate", strSql, If(strStateId, ""), strLocId, If(strLobId, "%"), If(strCompId, "%"), strProdId, If(strBatchId, "%"), If(blnAvailableOnly, 1, 0))
            Return Db.Fill(ds, "BatchDetails", "SELECT IFNULL(REMARKS, '') AS REMARKS FROM SndBatchHold WHERE LOC_ID LIKE ? AND PROD_ID = ? AND HOLD_TYPE = 'Q' ORDER BY LOG_DATE DESC, ROWID DESC LIMIT 1", strLocId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

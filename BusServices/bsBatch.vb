''' <summary>Batches of a location with their stock and rates, as order entry, pack lists and the stock status window read them.</summary>
Partial Public Class bsBatch

    ''' <summary>
    ''' Stock by batch of the products strProdIds ('P1','P2',… ; "" for all) at the location:
    ''' prod_id, Prod_CODE, prod_name, batch_id, AvlQty, ALLOCATE_QTY (held), exp_date,
    ''' PROD_NEAR_EXP_MONTH, LOB_NAME (and mfg_date). blnWithZero False leaves out batches without stock.
    ''' </summary>
    Public Function GetAvailBatchs(ByVal strCompId As String, ByVal strLocId As String, ByVal blnWithZero As Boolean, ByVal blnHold As Boolean, ByVal blnWithProduct As Boolean, _
                                   ByVal strProdIds As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("STOCK", "SELECT B.PROD_ID, P.PROD_CODE, P.PROD_NAME, B.BATCH_ID, " & _
                "IFNULL((SELECT SUM(S.QTY) FROM SndStockLedger S WHERE S.LOC_ID = B.LOC_ID AND S.PROD_ID = B.PROD_ID AND S.BATCH_ID = B.BATCH_ID), IFNULL(B.QTY, 0)) AS AvlQty, " & _
                "IFNULL(B.HOLD_QTY, 0) AS ALLOCATE_QTY, B.MFG_DATE, B.EXP_DATE, IFNULL(P.PROD_NEAR_EXP_MONTH, 0) AS PROD_NEAR_EXP_MONTH, IFNULL(L.LOB_NAME, '') AS LOB_NAME " & _
                "FROM SndBatch B JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID " & _
                "WHERE B.LOC_ID = ? AND IFNULL(P.LOB_ID, '') LIKE ? AND B.PROD_ID LIKE ? AND B.BATCH_ID LIKE ?", _
                strLocId, If(strLobId, "%"), If(strProdId, "%"), If(strBatchId, "%"))
            Dim lstProd As New List(Of String)
            For Each strProd As String In Split(Replace(If(strProdIds, ""), "'", ""), ",")
                If Trim(strProd) <> "" Then lstProd.Add(Trim(strProd))
            Next
            For Each dr As DataRow In ds.Tables(0).Select()
                If (lstProd.Count > 0 AndAlso Not lstProd.Contains(CStr(dr("PROD_ID")))) OrElse (Not blnWithZero AndAlso Val(dr("AvlQty")) <= 0) Then dr.Delete()
            Next
            ds.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stock and rates by batch for pack lists: the batches of the products strProdIds ('P1','P2',…;
    ''' "" or "%" for all) of team strLobId ("%" all), product strProdId and batch strBatchId ("%" all) at
    ''' the location, with QTY (stock less what open pack lists hold) and the rates of the state (MRP,
    ''' NRP, TRF, UED, RATE1 … RATE9). blnWithZero False leaves out batches without free stock.
    ''' </summary>
    Public Function GetBatchesQtyRateForPacklist(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String, _
                                                 ByVal strUCP As String, ByVal strStateId As String, ByVal blnWithZero As Boolean, ByVal blnHold As Boolean, _
                                                 Optional ByVal strProdIds As String = "", Optional ByVal strExtra As String = "") As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("BATCH", "SELECT B.PROD_ID, B.BATCH_ID, B.MFG_DATE, B.EXP_DATE, B.LOB_ID, IFNULL(B.ISUCP, 'N') AS UCP, 0.0 AS QTY, " & _
                "IFNULL(R.MRP, 0) AS MRP, IFNULL(R.NRP, 0) AS NRP, IFNULL(R.TRF, 0) AS TRF, IFNULL(R.UED, 0) AS UED, IFNULL(R.RATE1, 0) AS RATE1, IFNULL(R.RATE2, 0) AS RATE2, IFNULL(R.RATE3, 0) AS RATE3, " & _
                "IFNULL(R.RATE4, 0) AS RATE4, IFNULL(R.RATE5, 0) AS RATE5, IFNULL(R.RATE6, 0) AS RATE6, IFNULL(R.RATE7, 0) AS RATE7, IFNULL(R.RATE8, 0) AS RATE8, IFNULL(R.RATE9, 0) AS RATE9 " & _
                "FROM SndBatch B JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID AND R.STATE_ID = ? " & _
                "WHERE B.LOC_ID = ? AND IFNULL(P.LOB_ID, '') LIKE ? AND B.PROD_ID LIKE ? AND B.BATCH_ID LIKE ? AND (? OR IFNULL(B.BATCH_HOLD, 'N') <> 'Y') ORDER BY B.EXP_DATE", _
                If(strStateId, ""), strLocId, If(strLobId, "%"), If(strProdId, "%"), If(strBatchId, "%"), If(blnHold, 1, 0))
            Dim lstProd As New List(Of String)
            For Each strProd As String In Split(Replace(If(strProdIds, ""), "'", ""), ",")
                If Trim(strProd) <> "" AndAlso Trim(strProd) <> "%" Then lstProd.Add(Trim(strProd))
            Next
            For Each dr As DataRow In ds.Tables(0).Select()
                If lstProd.Count > 0 AndAlso Not lstProd.Contains(CStr(dr("PROD_ID"))) Then dr.Delete() : Continue For
                dr("QTY") = bsPackList.FreeStock(strLocId, CStr(dr("PROD_ID")), CStr(dr("BATCH_ID")))
                If Not blnWithZero AndAlso CDbl(dr("QTY")) <= 0 Then dr.Delete()
            Next
            ds.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

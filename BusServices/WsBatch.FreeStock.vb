' Works out the free stock of each batch for a set of products. It turns the quoted id list into
' bound parameters, loads the location's batches of those products, asks bsPackList.FreeStock for
' each batch's figure, and hands the filled table back through the ByRef parameter.
Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>
        ''' dsResult gets the free stock (stock less open pack lists) of the batches of the products
        ''' strProdIds ('P1','P2',…) at the location: Prod_Id, Batch_Id, LOB_ID, avl_qty.
        ''' </summary>
        Public Sub Check_AvlQty(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strProdIds As String, ByRef dsResult As DataSet)
            Try
                Dim lst As New List(Of String)
                ' Quotes are stripped and blank items dropped, so "'P1', 'P2'," yields P1 and P2.
                For Each s As String In Split(Replace(If(strProdIds, ""), "'", ""), ",")
                    If Trim(s) <> "" Then lst.Add(Trim(s))
                Next
                ' With two ids this gives "?, ?"; with none a literal '' keeps the IN clause
                ' valid.
                Dim strIn As String = If(lst.Count = 0, "''", String.Join(", ", Enumerable.Repeat("?", lst.Count)))
                Dim objArgs As New List(Of Object)
                ' The location goes first, matching the order of the placeholders in the SQL.
                objArgs.Add(strLocId) : objArgs.AddRange(lst.Cast(Of Object))
                ' avl_qty starts at 0.0 so the column is numeric and can be filled below. LOB_ID
                ' falls back to the batch's own when the product has none or no product row.
                Dim ds As DataSet = Db.GetDataSet("AvlQty", "SELECT B.PROD_ID AS Prod_Id, B.BATCH_ID AS Batch_Id, IFNULL(P.LOB_ID, B.LOB_ID) AS LOB_ID, 0.0 AS avl_qty FROM SndBatch B LEFT JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID " & _
                    "WHERE B.LOC_ID = ? AND B.PROD_ID IN (" & strIn & ")", objArgs.ToArray())
                For Each dr As DataRow In ds.Tables(0).Rows
                    dr("avl_qty") = bsPackList.FreeStock(strLocId, CStr(dr("Prod_Id")), CStr(dr("Batch_Id")))
                Next
                ' dsResult is assigned only on success; after an exception it keeps the caller's
                ' value.
                dsResult = ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Sub

    End Class

End Namespace

Namespace WsBatch

    ''' <summary>Batch services of the batch and purchase screens.</summary>
    Partial Public Class WsBatch

        ''' <summary>
        ''' The manufacturer's batches of a product not yet in the batch master (table Batch: Chk,
        ''' SND_PROD_ID, BatchNo, MfgDate, ExpiryDate, LandedRate, sysdate).
        ''' </summary>
        Public Function GetBatchfromMFG(ByVal strProdId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Batch", "SELECT 0 AS Chk, M.SND_PROD_ID, M.BATCHNO AS BatchNo, M.MFGDATE AS MfgDate, M.EXPIRYDATE AS ExpiryDate, M.LANDEDRATE AS LandedRate, M.SYSDATE AS sysdate FROM SndMfgBatch M " & _
                    "WHERE M.SND_PROD_ID = ? AND NOT EXISTS (SELECT 1 FROM SndBatch B WHERE B.PROD_ID = M.SND_PROD_ID AND B.BATCH_ID = M.BATCHNO) ORDER BY M.BATCHNO", strProdId)
                Dim dt As DataTable = ds.Tables("Batch").Clone()
                dt.Columns("Chk").DataType = GetType(Boolean)
                For Each dr As DataRow In ds.Tables("Batch").Rows
                    dt.ImportRow(dr)
                Next
                ds.Tables.Remove("Batch")
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>The batches of a product at the location and team: those in stock and those invoiced there (table Batch: BATCH_ID).</summary>
        Public Function GetBatches(ByVal strLocId As String, ByVal strLobId As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("Batch", "SELECT BATCH_ID FROM SndBatch WHERE LOC_ID = ? AND IFNULL(LOB_ID, ?) = ? AND PROD_ID = ? AND IFNULL(BATCH_ID, '') <> '' " & _
                    "UNION SELECT L.BATCH_ID FROM SndDocDetail L JOIN SndDocument D ON D.DOC_ID = L.DOC_ID WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND L.PROD_ID = ? " & _
                    "AND IFNULL(L.BATCH_ID, '') <> '' ORDER BY 1", strLocId, strLobId, strLobId, strProdId & "", strLocId, strProdId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

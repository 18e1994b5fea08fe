Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>The batches of a product with stock and rates: see bsBatch.GetBatchesQtyRate (table BatchRate).</summary>
        Public Function GetBatchesQtyRate(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strUCP As String, ByVal strStateId As String, ByVal blnAvailableOnly As Boolean, ByVal blnOther As Boolean) As DataSet
            Return New bsBatch().GetBatchesQtyRate(strLocId, strLobId, strCompId, strProdId, strBatchId, strUCP, strStateId, blnAvailableOnly, blnOther)
        End Function

    End Class

End Namespace

Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>The batches with stock at the location (the new return screen's batch list): bsBatch.GetAvailBatchs.</summary>
        Public Function GetAvailBatchs(ByVal strCompId As String, ByVal strLocId As String, ByVal blnWithZero As Boolean, ByVal blnHold As Boolean, ByVal blnWithProduct As Boolean, _
                                       ByVal strProdIds As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
            Return New bsBatch().GetAvailBatchs(strCompId, strLocId, blnWithZero, blnHold, blnWithProduct, strProdIds, strLobId, strProdId, strBatchId)
        End Function

    End Class

End Namespace

Namespace WsProductInfo

    ''' <summary>The product tax details service: the analysis values of a product attribute.</summary>
    Partial Public Class WsProductInfo

        ''' <summary>Table ProdAnalysis (PROD_ANAL_ID, PROD_ANAL_NAME) of the attribute's analysis values.</summary>
        Public Function OpenProdAnalysis(ByVal objAttbId As Object) As DataSet
            Try
                Dim strAttbId As String = If(objAttbId Is Nothing OrElse IsDBNull(objAttbId), "", objAttbId.ToString)
                Return Db.GetDataSet("ProdAnalysis", "SELECT PROD_ANAL_ID, PROD_ANAL_NAME FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", strAttbId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

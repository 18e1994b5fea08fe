Partial Public Class bsOrderEntry

    ''' <summary>
    ''' The active products of the team (table Product: PROD_ID, PROD_CODE, PROD_NAME,
    ''' PROD_SHORT_NAME, LOB_ID, LOB_NAME, BATCH_ITEM, UCP, PACKS_PER_CARTON, CARTON_PER_SHIPPER).
    ''' strLocId, strCatCode and strLoginLocId are accepted as the callers pass them.
    ''' </summary>
    Public Function GetHoProdMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, Optional ByVal strCatCode As String = "", Optional ByVal strLoginLocId As String = "") As DataSet
        Try
            Return Db.GetDataSet("Product", "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, P.PROD_SHORT_NAME, P.LOB_ID, L.LOB_NAME, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, " & _
                "IFNULL(P.UCP, 'N') AS UCP, P.PACKS_PER_CARTON, P.CARTON_PER_SHIPPER FROM SndHoProduct P LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID " & _
                "WHERE IFNULL(P.ISACTIVE, 'Y') <> 'N' AND (P.LOB_ID IS NULL OR P.LOB_ID LIKE ?) AND (P.COM_ID IS NULL OR P.COM_ID LIKE ?) ORDER BY P.PROD_NAME", _
                If(strLobId, "%"), If(strCompId, "%"))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

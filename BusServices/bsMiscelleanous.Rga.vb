''' <summary>The product list of the return screens.</summary>
Partial Public Class bsMiscelleanous

    ''' <summary>
    ''' Products (PROD_NAME, PROD_CODE, PROD_ID, BATCH_ITEM, PROD_NEAR_EXP_MONTH, LOB_ID, INV):
    ''' strProdId a product or "%", strIdentity the product identity (F finished, "%" any), strActive
    ''' and strActiveMaster "Y" for active products only, strLobId a team or "%".
    ''' </summary>
    Public Function FillProducts(ByVal strProdId As String, ByVal strLocId As String, ByVal strIdentity As String, ByVal strActiveMaster As String, ByVal strActive As String, _
                                 ByVal strLobId As String, ByVal strCompId As String, ByVal strExtra1 As String, ByVal strExtra2 As String) As DataSet
        Try
            Return Db.GetDataSet("PRODUCT", "SELECT PROD_NAME, PROD_CODE, PROD_ID, IFNULL(BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(PROD_NEAR_EXP_MONTH, 0) AS PROD_NEAR_EXP_MONTH, " & _
                "IFNULL(LOB_ID, '') AS LOB_ID, 'Y' AS INV, IFNULL(UOM, '') AS UOM FROM SndHoProduct WHERE PROD_ID LIKE ? AND IFNULL(PROD_IDENTITY, 'F') LIKE ? " & _
                "AND IFNULL(ISACTIVE, 'Y') LIKE ? AND IFNULL(ISACTIVE, 'Y') LIKE ? AND IFNULL(LOB_ID, '') LIKE ? ORDER BY PROD_NAME", _
                If(strProdId, "%"), If(strIdentity, "%"), If(strActiveMaster, "%"), If(strActive, "%"), If(strLobId, "%"))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

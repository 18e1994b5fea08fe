''' <summary>Product tax details per location (SndHoProdInfo) and the product lists of the tax masters.</summary>
Partial Public Class bsProductInfo

    ''' <summary>
    ''' Products of the team at each location asked for (table Product: PROD_ID, PROD_CODE,
    ''' PROD_NAME, PROD_IDENTITY, LOC_ID, LOC_NAME), optionally only those with the attribute's
    ''' analysis value, or one product.
    ''' </summary>
    Public Function OpenProducts(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal objAttbId As Object, ByVal objAnalId As Object, ByVal strProdId As String, ByVal strProdIdentity As String) As DataSet
        Try
            Dim strAttb As String = If(objAttbId Is Nothing, "", objAttbId.ToString)
            Dim strAnal As String = If(objAnalId Is Nothing, "", objAnalId.ToString)
            If Trim(strLobId) = "" Then strLobId = "%"
            If Trim(strLocId) = "" Then strLocId = "%"
            If Trim(strProdIdentity) = "" Then strProdIdentity = "%"
            Dim strSql As String = "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, P.PROD_IDENTITY, P.HSNCODE, L.LOC_ID, L.LOC_NAME, L.LOC_STATE " &
                "FROM SndHoProduct P JOIN SndHoLocation L ON L.COM_ID = ? " &
                "WHERE IFNULL(P.LOB_ID, ?) LIKE ? AND L.LOC_ID LIKE ? AND P.PROD_ID LIKE ? AND IFNULL(P.PROD_IDENTITY, 'F') LIKE ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y'"
            Dim lstValues As New List(Of Object) From {strCompId, strLobId, strLobId, strLocId, strProdId, strProdIdentity}
            If strAttb <> "" AndAlso strAttb <> "%" Then
                strSql &= " AND EXISTS (SELECT 1 FROM SndHoProductAttb A WHERE A.PROD_ID = P.PROD_ID AND A.PROD_ATTB_ID = ? AND A.PROD_ANAL_ID LIKE ?)"
                lstValues.Add(strAttb)
                lstValues.Add(If(strAnal = "", "%", strAnal))
            End If
            Return Db.GetDataSet("Product", strSql & " ORDER BY P.PROD_NAME, L.LOC_NAME", lstValues.ToArray())
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

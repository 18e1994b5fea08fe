''' <summary>The order entry services; here the customer list that the supplier master also loads.</summary>
Partial Public Class bsOrderEntry

    ''' <summary>
    ''' The customers (accounts of type D) of the location and company, as table SndAccounts with
    ''' ACC_NAME_CITY, the octroi and special-price flags and cash discount order entry reads; a failure is reported in objOrderEntry.ErrorMessage when one is given.
    ''' </summary>
    Public Function GetAccMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, Optional ByVal objOrderEntry As WsOrderEntry.SndOrderEntry = Nothing) As DataSet
        Try
            Return Db.GetDataSet("SndAccounts", "SELECT ACC_ID, ACC_CODE, ACC_NAME, ACC_NAME || IFNULL(', ' || CITY, '') AS ACC_NAME_CITY, CASE WHEN typeof(CUST_TYPE_ID) = 'integer' THEN printf('%02d', CUST_TYPE_ID) ELSE CUST_TYPE_ID END AS CUST_TYPE_ID, STATE_ID, TAX_BASE, CITY, " & _
                "CASE WHEN EXISTS (SELECT 1 FROM SndHoCustOctroi O WHERE O.ACC_ID = SndAccounts.ACC_ID) THEN 1 ELSE 0 END AS Octroi, IFNULL(CASH_DISC, 0) AS CASH_DISC, IFNULL(TRADE_DISC, 0) AS TRADE_DISC, IFNULL(ISTAX_DISC, 'N') AS ISTAX_DISC, IFNULL(SP_DISC, 0) AS SP_DISC, " & _
                "CASE WHEN EXISTS (SELECT 1 FROM SndHoInstPrice I WHERE I.ACC_ID = SndAccounts.ACC_ID) THEN 'Y' ELSE 'N' END AS IS_SPPRICE, 'C' AS CQ_DD, " & _
                "0 AS CUST_MIN_DESP_LIMIT, 0 AS CUST_MAX_INV_LIMIT " & _
                "FROM SndAccounts WHERE ACC_TYPE = 'D' AND LOC_ID = ? AND COM_ID = ? ORDER BY ACC_NAME", strLocId, strCompId)
        Catch ex As Exception
            If objOrderEntry Is Nothing Then Throw New ApplicationException(ex.Message)
            objOrderEntry.ErrorMessage = ex.Message
            Dim dsEmpty As New DataSet
            dsEmpty.Tables.Add("SndAccounts")
            Return dsEmpty
        End Try
    End Function

End Class

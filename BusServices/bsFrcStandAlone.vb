''' <summary>Customers to whom free replacement (FRC) goes, and that credit/debit notes pick.</summary>
Partial Public Class bsFrcStandAlone

    ''' <summary>
    ''' The accounts of a location as table SND_CUSTOMER (ACC_NAME, ACC_NAME_CITY, ACC_CODE, acc_id,
    ''' CUST_TYPE_ID): strAccId an account or "%", strAccType the account type ("D" customers, "%" all),
    ''' strCustType a customer type or "%". Active accounts only unless blnInactiveToo.
    ''' </summary>
    Public Function GetCustomer(ByVal strLocId As String, ByVal strLobId As String, ByVal strComId As String, ByVal strAccId As String, ByVal strAccType As String, ByVal strCustType As String, ByVal blnInactiveToo As Boolean) As DataSet
        Try
            Return Db.GetDataSet("SND_CUSTOMER", "SELECT ACC_NAME, ACC_NAME || CASE WHEN IFNULL(CITY, '') = '' THEN '' ELSE ', ' || CITY END AS ACC_NAME_CITY, " & _
                "ACC_CODE, ACC_ID AS acc_id, IFNULL(CUST_TYPE_ID, '') AS CUST_TYPE_ID FROM SndAccounts " & _
                "WHERE IFNULL(COM_ID, ?) = ? AND IFNULL(LOC_ID, ?) = ? AND ACC_ID LIKE ? AND IFNULL(ACC_TYPE, 'D') LIKE ? " & _
                "AND IFNULL(CAST(CUST_TYPE_ID AS TEXT), '') LIKE ? AND (? = 1 OR IFNULL(ACTIVE, 'Y') = 'Y') ORDER BY ACC_NAME", _
                strComId, strComId, strLocId, strLocId, Wild(strAccId), Wild(strAccType), Wild(strCustType), If(blnInactiveToo, 1, 0))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Shared Function Wild(ByVal strValue As String) As String
        If strValue Is Nothing OrElse Trim(strValue) = "" Then Return "%"
        Return strValue
    End Function

End Class

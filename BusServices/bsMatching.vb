''' <summary>Accounts that credit/debit notes and matching pick.</summary>
Partial Public Class bsMatching

    ''' <summary>
    ''' The accounts of a location (table Customer: ACC_NAME, ACC_NAME_CITY, ACC_CODE, acc_id,
    ''' TAX_BASE): strAccId an account or "%", strAccType the account type, strCustType a customer
    ''' type or "%"; active accounts only.
    ''' </summary>
    Public Function GetCustomer(ByVal strLocId As String, ByVal strLobId As String, ByVal strComId As String, ByVal strAccId As String, ByVal strAccType As String, ByVal strCustType As String) As DataSet
        Try
            Return Db.GetDataSet("Customer", "SELECT ACC_NAME, ACC_NAME || CASE WHEN IFNULL(CITY, '') = '' THEN '' ELSE ', ' || CITY END AS ACC_NAME_CITY, " & _
                "ACC_CODE, ACC_ID AS acc_id, IFNULL(TAX_BASE, 'L') AS TAX_BASE FROM SndAccounts " & _
                "WHERE IFNULL(COM_ID, ?) = ? AND IFNULL(LOC_ID, ?) = ? AND ACC_ID LIKE ? AND IFNULL(ACC_TYPE, 'D') LIKE ? " & _
                "AND IFNULL(CAST(CUST_TYPE_ID AS TEXT), '') LIKE ? AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME", _
                strComId, strComId, strLocId, strLocId, IIf(Trim(strAccId & "") = "", "%", strAccId), IIf(Trim(strAccType & "") = "", "%", strAccType), IIf(Trim(strCustType & "") = "", "%", strCustType))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

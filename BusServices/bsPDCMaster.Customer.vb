''' <summary>The bank books (SndCashBank, CashBank 'B') that the customer master offers when gblnShowBankBookOnCustomerMaster is TRUE.</summary>
Partial Public Class bsPDCMaster

    Public Function GetBankBook(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strBankCode As String) As DataSet
        Try
            Return Db.GetDataSet("BANKBOOK", "SELECT BankName AS BANKBOOK, ACC_ID, Bank_Acc AS BANKCODE FROM SndCashBank WHERE Loc_id = ? AND CashBank = 'B' AND (? = '' OR ACC_ID = ?) AND Bank_Acc LIKE ? ORDER BY BankName", _
                                 strLocId, strAccId & "", strAccId & "", strBankCode)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

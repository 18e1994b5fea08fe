''' <summary>Customer services that the bank book master also calls.</summary>
Partial Public Class bsCustomer

    ''' <summary>True when the query (built by the caller) returns a row.</summary>
    Public Function BlnExecuteQry(ByVal strSql As String) As Boolean
        Try
            Return Db.GetDataSet("RESULT", strSql).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

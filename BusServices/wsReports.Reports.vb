Namespace wsReports

    Partial Public Class wsReports

        ''' <summary>
        ''' Rows of a report's SQL in a table named by the report code; Nothing, with the reason in
        ''' strErrMess, when the SQL fails.
        ''' </summary>
        Public Function GetReportData(ByVal strSql As String, ByVal strReportCode As String, ByVal strUserId As String, ByRef strErrMess As String) As DataSet
            Try
                strErrMess = ""
                Return Db.GetDataSet(If(Trim(strReportCode & "") = "", "Table", Trim(strReportCode)), strSql)
            Catch ex As Exception
                strErrMess = ex.Message
                Return Nothing
            End Try
        End Function

    End Class

End Namespace

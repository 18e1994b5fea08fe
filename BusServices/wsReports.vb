Namespace wsReports

    Public Class wsReports

        ''' <summary>Runs SQL that the forms build and returns its rows as table 0.</summary>
        Public Function ExecuteQuery(ByVal strSql As String) As DataSet
            Try
                Return Db.GetDataSet("Table", strSql)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

Namespace WsCommon

    Partial Public Class WsCommon

        ''' <summary>Runs the administrator's statement; the text says how many rows it changed.</summary>
        Public Function executeNonQuery(ByVal strSql As String) As String
            Try
                Return Db.Execute(strSql) & " row(s) affected"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The rows of the administrator's query, in table Result.</summary>
        Public Function getDatasetFromQuery(ByVal strSql As String) As DataSet
            Try
                Return Db.GetDataSet("Result", strSql)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Runs the administrator's schema script (CREATE, ALTER …), several statements at once.</summary>
        Public Sub executeSchema(ByVal strSql As String)
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Db.Execute(cn, strSql)
                        tx.Commit()
                    End Using
                End Using
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Sub

    End Class

End Namespace

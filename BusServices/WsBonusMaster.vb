Namespace WsBonusMaster

    ''' <summary>The scheme web service: the teams and the doctors that the scheme and claim forms pick from.</summary>
    Partial Public Class WsBonusMaster

        ''' <summary>Table LOB (LOB_ID, LOB_NAME) of every team.</summary>
        Public Function OpenLob() As DataSet
            Try
                Return Db.GetDataSet("LOB", "SELECT LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table DoctorInfo (ACC_ID, ACC_CODE, ACC_NAME) of the active doctors of a location.</summary>
        Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String) As DataSet
            Try
                Return New bsBonusMaster().GetDoctors(strLocId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

''' <summary>The doctors (institutions, SndInstitution) that the special price and scheme forms pick from.</summary>
Partial Public Class bsBonusMaster

    ''' <summary>Table DoctorInfo (ACC_ID, ACC_CODE, ACC_NAME) of the active doctors of a location.</summary>
    Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("DoctorInfo", "SELECT ACC_ID, ACC_CODE, ACC_NAME FROM SndInstitution WHERE LOC_ID = ? AND COM_ID = ? AND IFNULL(STATUS, 'Y') = 'Y' ORDER BY ACC_NAME", Trim(strLocId), strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

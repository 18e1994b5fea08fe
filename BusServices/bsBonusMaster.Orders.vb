''' <summary>The doctors (institutions) that order entry picks from.</summary>
Partial Public Class bsBonusMaster

    ''' <summary>The active doctors of the location (ACC_NAME, ACC_CODE, ACC_ID).</summary>
    Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("DOCTOR", "SELECT ACC_NAME, ACC_CODE, ACC_ID FROM SndInstitution WHERE LOC_ID = ? AND COM_ID = ? AND IFNULL(STATUS, 'Y') = 'Y' ORDER BY ACC_NAME", strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The active doctors of the location linked to the customer (ACC_NAME, ACC_CODE, ACC_ID).</summary>
    Public Function GetCustomerDoctors(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String) As DataSet
        Try
            Return New WsOrderEntry.WsOrderEntry().GetDoctors(strLocId, strCompId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

''' <summary>Sales returns a free replacement (FRC) can be raised against: the customer's active RGAs not yet turned into a credit note.</summary>
Partial Public Class bsFrcToRga

    ''' <summary>Table RGAData: DOC_ID, RGA_NO, RGA_DATE, RGA_FRC_VALUE, FRC_VALUE (already replaced), APPROVAL_STATUS.</summary>
    Public Function GetRGAs(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strAccId As String) As DataSet
        Try
            Return Db.GetDataSet("RGAData", "SELECT DOC_ID, USER_DOC_NO AS RGA_NO, DOC_DATE AS RGA_DATE, RGA_FRC_VALUE, 0.0 AS FRC_VALUE, APPROVAL_STATUS " & _
                "FROM SndRGA WHERE COM_ID = ? AND LOC_ID = ? AND LOB_ID = ? AND ACC_ID = ? AND DOC_SUB_TYPE = 'RG' AND STATUS = 'Y' " & _
                "AND IFNULL(CN_DOC_ID, '') = '' ORDER BY DOC_NO", strCompId, strLocId, strLobId, If(strAccId, ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

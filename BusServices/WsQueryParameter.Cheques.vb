Namespace WsQueryBuilder

    ''' <summary>The query builder's service; here the location list that the cheque number update reads.</summary>
    Partial Public Class WsQueryParameter

        ''' <summary>The company's locations (table Mytable: LOC_ID, LOC_NAME, COM_ID, LOC_STATE); the company by id or name.</summary>
        Public Function GetLocationInfo(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String) As DataSet
            Try
                Return Db.GetDataSet("Mytable", "SELECT LOC_ID, LOC_NAME, COM_ID, LOC_STATE FROM SndHoLocation WHERE COM_ID = ? OR COM_ID IN (SELECT COM_ID FROM SndHoCompany WHERE COM_NAME = ?) ORDER BY LOC_NAME", strCompId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

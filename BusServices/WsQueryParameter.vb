Namespace WsQueryBuilder

    ''' <summary>The query builder's service as other screens call it (the locations list).</summary>
    Partial Public Class WsQueryParameter

        ''' <summary>Locations of the company (table Mytable, LOC_ID and LOC_NAME): all from HDOF, else the login location.</summary>
        Public Function GetLocationInfo(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String) As DataSet
            Try
                Return Db.GetDataSet("Mytable", "SELECT LOC_ID, LOC_NAME, COM_ID, LOC_STATE FROM SndHoLocation WHERE COM_ID = ? AND (? = 'HDOF' OR LOC_ID = ?) ORDER BY LOC_NAME", strCompId, strLocId, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

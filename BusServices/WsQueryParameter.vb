Namespace WsQueryBuilder

    ''' <summary>The query builder's service as other screens call it (the locations list).</summary>
    Partial Public Class WsQueryParameter

        ''' <summary>Locations of the company (table 0, LOC_ID and LOC_NAME): all from HDOF, else the login location.</summary>
        Public Function GetLocationInfo(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String) As DataSet
            Return New bsQueryParameter().GetLocationInfo(strCompId, strLocId, strLobId, strUserId)
        End Function

    End Class

End Namespace

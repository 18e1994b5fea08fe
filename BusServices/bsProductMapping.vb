''' <summary>The product mapping services; here the location list that the sales tax form master and the batch screens use.</summary>
Partial Public Class bsProductMapping

    ''' <summary>The company's locations, as table SndHoLocation (LOC_ID, LOC_CODE = LOC_ID, LOC_NAME, LOC_STATE, STATE_NAME).</summary>
    Public Function FillLocation(ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("SndHoLocation", "SELECT SndHoLocation.LOC_ID, SndHoLocation.LOC_ID AS LOC_CODE, SndHoLocation.LOC_NAME, SndHoLocation.LOC_STATE, IFNULL(SndHoState.STATE_NAME, '') AS STATE_NAME " & _
                "FROM SndHoLocation LEFT JOIN SndHoState ON SndHoState.STATE_ID = SndHoLocation.LOC_STATE WHERE SndHoLocation.COM_ID = ? ORDER BY SndHoLocation.LOC_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

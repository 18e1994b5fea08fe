''' <summary>Product mapping members the batch screens use.</summary>
Partial Public Class bsProductMapping

    ''' <summary>The company's locations (LOC_NAME, LOC_ID).</summary>
    Public Function FillLocation(ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("SndHoLocation", "SELECT LOC_NAME, LOC_ID, LOC_STATE FROM SndHoLocation WHERE COM_ID = ? ORDER BY LOC_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

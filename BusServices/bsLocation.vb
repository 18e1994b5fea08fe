''' <summary>Lists the location master offers.</summary>
Partial Public Class bsLocation

    ''' <summary>Table 0: location types (LOC_TYPE_NAME, LOC_TYPE_ID, LOC_TYPE_CODE); table 1: states (STATE_NAME, STATE_ID).</summary>
    Public Function FillCombos() As DataSet
        Try
            Dim dsCombos As DataSet = Db.GetDataSet("LocationType", "SELECT LOC_TYPE_NAME, LOC_TYPE_ID, LOC_TYPE_CODE FROM SndHoLocType ORDER BY LOC_TYPE_NAME")
            Return Db.Fill(dsCombos, "State", "SELECT STATE_NAME, STATE_ID FROM SndHoState ORDER BY STATE_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

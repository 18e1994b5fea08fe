''' <summary>The product tax (CST) master's services; here the state list it and the supplier master share.</summary>
Partial Public Class bsProductCST

    ''' <summary>The states, as table SndHoState (STATE_ID, STATE_NAME, STATE_SHORT).</summary>
    Public Function FillState() As DataSet
        Try
            Return Db.GetDataSet("SndHoState", "SELECT STATE_ID, STATE_NAME, IFNULL(STATE_SHORT, STATE_ID) AS STATE_SHORT FROM SndHoState ORDER BY STATE_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

Namespace wsIssueToScrap

    ''' <summary>Issue-to-scrap services; the reason list is shared with the non-saleable receipts.</summary>
    Partial Public Class wsIssueToScrap

        ''' <summary>
        ''' The reasons (table SndHoReason: REASON_ID, REASON_NAME) and the company's other locations
        ''' (table SndHoLocation: LOC_NAME, LOC_ID, LOC_ACC_ID, LOC_STATE).
        ''' </summary>
        Public Function FillCombo(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("SndHoReason", "SELECT REASON_ID, REASON_NAME FROM SndHoReason ORDER BY REASON_NAME")
                Db.Fill(ds, "SndHoLocation", "SELECT LOC_NAME, LOC_ID, IFNULL(LOC_ACC_ID, '') AS LOC_ACC_ID, IFNULL(LOC_STATE, '') AS LOC_STATE FROM SndHoLocation WHERE IFNULL(COM_ID, ?) = ? AND LOC_ID <> ? ORDER BY LOC_NAME", strCompId, strCompId, strLocId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

Namespace wsIssueToScrap

    ''' <summary>Issue-to-scrap services; the reason list is shared with the non-saleable receipts.</summary>
    Partial Public Class wsIssueToScrap

        ''' <summary>The reasons (table SndHoReason: REASON_ID, REASON_NAME).</summary>
        Public Function FillCombo(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("SndHoReason", "SELECT REASON_ID, REASON_NAME FROM SndHoReason ORDER BY REASON_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

''' <summary>The date check that the receipt screens call.</summary>
Partial Public Class bsOrderEntry

    ''' <summary>A message when stock moved at the location after the login date (dtLastStkDate: the last movement), else "".</summary>
    Public Function ValidateTransactDate(ByVal strCompId As String, ByVal strLocId As String, ByVal dtLoginDate As Date, ByRef dtLastStkDate As Date, ByVal strLobId As String) As String
        Try
            Dim objLast As Object = Db.Scalar("SELECT MAX(DOC_DATE) FROM SndStockLedger WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocId)
            If objLast Is Nothing OrElse IsDBNull(objLast) Then Return ""
            dtLastStkDate = CDate(objLast)
            If dtLastStkDate.Date > dtLoginDate.Date Then Return "Transactions exist after the login date. Last transaction date :"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

' Reads one customer's trade discount per cent, gives 0 when there is no value, and rewraps any
' failure as an ApplicationException with the same message.
Namespace WsPackList

    Partial Public Class WsPackList

        ''' <summary>The customer's trade discount per cent (SndAccounts.TRADE_DISC), 0 when it has none.</summary>
        Public Function GetTradeDisc(ByVal strAccId As String, ByVal strLocId As String, ByVal strCompId As String) As Double
            Try
                ' IFNULL(COM_ID, ?) = ? lets an account with no company match any strCompId, while
                ' an account that has a company must match it exactly.
                Dim obj As Object = Db.Scalar("SELECT IFNULL(TRADE_DISC, 0) FROM SndAccounts WHERE ACC_ID = ? AND IFNULL(COM_ID, ?) = ?", strAccId, strCompId, strCompId)
                If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
                Return CDbl(obj)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

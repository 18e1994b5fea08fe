Namespace WsOrderEntry

    ''' <summary>The order entry service's drug licence check, as the pack lists call it (same as order entry's).</summary>
    Partial Public Class WsOrderEntry

        ''' <summary>True when the customer's drug licence (DLN_VALID_UPTO) ended before the login date.</summary>
        Public Function IsDLNoExpired(ByVal strAccId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal dtLoginDate As Date) As Boolean
            Try
                Dim objUpto As Object = Db.Scalar("SELECT DLN_VALID_UPTO FROM SndAccounts WHERE ACC_ID = ? AND COM_ID = ?", strAccId, strCompId)
                If objUpto Is Nothing OrElse IsDBNull(objUpto) OrElse CStr(objUpto) = "" Then Return False
                Return CDate(objUpto).Date < dtLoginDate.Date
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace

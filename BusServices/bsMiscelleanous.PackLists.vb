Partial Public Class bsMiscelleanous

    ''' <summary>The state of a customer (SndAccounts.STATE_ID), or of a location when the id is one; "" when unknown.</summary>
    Public Function GetCustStateID(ByVal strAccId As String, ByVal strLocId As String) As String
        Try
            Dim obj As Object = Db.Scalar("SELECT STATE_ID FROM SndAccounts WHERE ACC_ID = ?", strAccId)
            If obj Is Nothing OrElse IsDBNull(obj) Then obj = Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strAccId)
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return CStr(obj)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class

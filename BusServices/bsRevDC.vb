''' <summary>Reversal of documents: whether a document still falls in the login month (only those may be reversed).</summary>
Partial Public Class bsRevDC

    ''' <summary>True when the document date is in the month and year of the login date.</summary>
    Public Function IsInvCurrentMonth(ByVal strLoginDate As String, ByVal dtDocDate As Date, ByVal strLobId As String, ByVal strLocId As String) As Boolean
        Try
            Dim dtLogin As Date = bsBilling.LoginDate(strLoginDate)
            Return dtLogin.Year = dtDocDate.Year AndAlso dtLogin.Month = dtDocDate.Month
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
